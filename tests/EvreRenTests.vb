Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports EvreRen

''' <summary>
''' EvreRen's FrmMain as its start creates it, for the running (limited) account with a schedule in a
''' fresh PCS.mdb; its timer ticks are called as the timer calls them. The account's folders and the
''' Windows stand-ins' log are kept in a folder of each test.
''' </summary>
Public Class EvreRenTests
    Implements IDisposable

    Private Const IESettings As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "evreren-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly User As String = Environment.UserName
    Private ReadOnly Dialogs As New List(Of String)
    ''' <summary>The account's AppData, its local AppData and the stand-ins' log, in Home.</summary>
    Private Shared ReadOnly Folders As New Dictionary(Of String, String) From {
        {"XDG_CONFIG_HOME", "config"}, {"XDG_DATA_HOME", "data"}, {"WINDOWS_HOST_LOG", "host.log"}}
    Private Agent As FrmMain
    Private ReadOnly WasAdministrator As Boolean
    Private Browser As Process

    Public Sub New()
        Directory.CreateDirectory(Home)
        For Each Variable As KeyValuePair(Of String, String) In Folders
            Environment.SetEnvironmentVariable(Variable.Key, Path.Combine(Home, Variable.Value))
        Next
        ' Windows keeps this key in every profile.
        Registry.CurrentUser.DeleteSubKeyTree(IESettings, False)
        Registry.CurrentUser.CreateSubKey(IESettings).Close()
        TestDb.Fresh()
        EvleVel.Common.gComputerWarningCount = 0
        EvleVel.Common.gInternetWarningCount = 0
        EvleVel.Common.gCloseBrowserCount = 0
        ' The agent works for a limited account: the one running the tests is taken out of Administrators.
        WasAdministrator = New EvleVel.Common().CheckUser(User, "Administrators")
        If WasAdministrator Then Run("gpasswd", "-d " & User & " Administrators")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Agent IsNot Nothing Then Agent.Close() : Agent.Dispose()
        If WasAdministrator Then Run("gpasswd", "-a " & User & " Administrators")
        If Browser IsNot Nothing AndAlso Not Browser.HasExited Then Browser.Kill() : Browser.WaitForExit()
        For Each Variable As KeyValuePair(Of String, String) In Folders
            Environment.SetEnvironmentVariable(Variable.Key, Nothing)
        Next
        Directory.Delete(Home, True)
    End Sub

    ''' <summary>Today's schedule (tomorrow: the whole day); computer hours, internet half hours (slots split by commas).</summary>
    Private Sub Schedule(ByVal ComputerHours As Integer, ByVal ComputerFrom As Integer, ByVal ComputerTo As Integer, ByVal InternetFrom As String, ByVal InternetTo As String)
        Dim Row As String = "INSERT INTO UsrComp_InternetUsageSpecMaster(UsrAccountID_FK,ComputerHour,Computer_App_StyleID_FK,InternetHour,Internet_App_StyleID_FK,DayName,Computer_FromTime,Computer_EndTime,Internet_FromTime,Internet_EndTime) VALUES ('{0}',{1},1,24,1,'{2}','{3}','{4}','{5}','{6}')"
        TestDb.Exec(String.Format(Row, User, ComputerHours, Today.DayOfWeek, ComputerFrom, ComputerTo, InternetFrom, InternetTo))
        TestDb.Exec(String.Format(Row, User, 24, Today.AddDays(1).DayOfWeek, 0, 24, 0, 48))
    End Sub

    Private Sub Start()
        Agent = New FrmMain()
        Agent.Show()
        Pump()
    End Sub

    Private Sub Tick(ByVal Times As Integer)
        Dim Timer1Tick As MethodInfo = GetType(FrmMain).GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        For i As Integer = 1 To Times
            Timer1Tick.Invoke(Agent, {Agent, EventArgs.Empty})
        Next
        Pump()
    End Sub

    ''' <summary>Runs what the form queued; a message box it opens is noted and closed.</summary>
    Private Sub Pump()
        Using Closer As New Timer With {.Interval = 200}
            AddHandler Closer.Tick, Sub()
                                        For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If Dialog IsNot Agent Then Dialogs.Add(Dialog.Text) : Dialog.Close()
                                        Next
                                    End Sub
            Closer.Start()
            Application.DoEvents()
        End Using
    End Sub

    Private ReadOnly Property LoggedOff As Boolean
        Get
            Dim Log As String = Path.Combine(Home, "host.log")
            Return File.Exists(Log) AndAlso File.ReadAllText(Log).Contains("ExitWindowsEx uFlags=4")
        End Get
    End Property

    Private ReadOnly Property PacFile As String
        Get
            Return File.ReadAllText(Path.Combine(Home, "config", "Microsoft", "Internet Explorer", "BrowserPAC.js"))
        End Get
    End Property

    Private Function Setting(ByVal Name As String) As Object
        Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(IESettings)
            Return Key.GetValue(Name)
        End Using
    End Function

    Private Function Count(ByVal Table As String) As Integer
        Return CInt(TestDb.Scalar("SELECT Count(*) FROM " & Table & " WHERE UsrAccountID_FK='" & User & "'"))
    End Function

    ''' <summary>A browser process: a copy of sleep under the browser's name.</summary>
    Private Function RunBrowser(ByVal Name As String) As Process
        Dim Exe As String = Path.Combine(Home, Name)
        File.Copy("/bin/sleep", Exe)
        Return Process.Start(New ProcessStartInfo(Exe, "60") With {.UseShellExecute = False})
    End Function

    <Fact>
    Public Sub Load_WritesLoginRowAndPacFile()
        Schedule(24, 0, 24, 0, 48)
        Start()
        Assert.Equal(1, Count("UsrLogInMaster"))
        Assert.Contains("return ""PROXY 127.0.0.1:"" + port;", PacFile)
        Assert.Equal("file://" & Path.Combine(Home, "config") & "\Microsoft\Internet Explorer\BrowserPAC.js", Setting("AutoConfigURL"))
    End Sub

    <Fact>
    Public Sub Timer_InsideComputerSlot_WarnsBeforeItsEndWithoutLogOff()
        TestDb.Exec("UPDATE UsrWarningSettingsMaster SET InitialWarningTime=120")
        Schedule(24, 0, Math.Min(Now.Hour + 2, 24), 0, 48)
        Start()
        Tick(10)
        Assert.Equal(1, EvleVel.Common.gComputerWarningCount)
        Assert.False(LoggedOff)
    End Sub

    <Fact>
    Public Sub Timer_OutsideComputerSlot_LogsOff()
        Schedule(24, 0, Math.Max(Now.Hour - 1, 0), 0, 48)
        Start()
        Tick(10)
        Assert.True(LoggedOff)
    End Sub

    <Fact>
    Public Sub Timer_OverDailyComputerHours_LogsOff()
        Schedule(1, 0, 24, 0, 48)
        TestDb.Exec("INSERT INTO UsrLogInMaster(UsrAccountID_FK,LogInDate,LogOutDate) VALUES ('" & User & "',#" & Today.ToString("MM\/dd\/yyyy") & " 00:00:00#,#" & Today.ToString("MM\/dd\/yyyy") & " 01:01:00#)")
        Start()
        Tick(10)
        Assert.True(LoggedOff)
    End Sub

    <Fact>
    Public Sub Timer_InsideInternetSlot_RecordsSessionAndBrowsing()
        Schedule(24, 0, 24, 0, 48)
        Dim History As String = UrlHistoryLibrary.UrlHistoryWrapperClass.HistoryFile
        Directory.CreateDirectory(Path.GetDirectoryName(History))
        File.WriteAllText(History, Now.AddMinutes(1).ToString("yyyy-MM-dd HH:mm:ss") & vbTab & "http://example.org/page" & vbLf)
        Browser = RunBrowser("chrome")
        Start()
        TestDb.Exec("UPDATE UsrLogInMaster SET LogInDate=DateAdd('h',-1,Now()),LogOutDate=DateAdd('h',-1,Now())")
        Tick(60)
        Assert.True(CInt(TestDb.Scalar("SELECT DateDiff('n',LogInDate,LogOutDate) FROM UsrLogInMaster")) >= 59)
        Assert.Equal("http://example.org/page", TestDb.Scalar("SELECT SiteName FROM UsrInternetTransactionDetail"))
        Assert.Equal(1, Count("UsrInternetLogInMaster"))
        Assert.Equal(1, Setting("NoBrowserOptions"))
        Assert.False(Browser.HasExited)
    End Sub

    <Fact>
    Public Sub Timer_SetUpFirefoxProfile_LeavesFirefoxRunning()
        Schedule(24, 0, 24, 0, 48)
        Directory.CreateDirectory(Path.Combine(Home, "config", "Mozilla", "Firefox", "Profiles", "x.default", "Chrome"))
        Browser = RunBrowser("firefox")
        Start()
        Tick(60)
        Assert.False(Browser.WaitForExit(1000))
    End Sub

    <Fact>
    Public Sub Timer_InsideSecondInternetSlot_KeepsProxyAndBrowser()
        Dim HalfHour As Integer = Now.Hour * 2 + Now.Minute \ 30
        Schedule(24, 0, 24, "0," & HalfHour, HalfHour & ",48")
        Browser = RunBrowser("chrome")
        Start()
        Tick(60)
        Assert.Equal(1, Setting("NoBrowserOptions"))
        Assert.False(Browser.WaitForExit(1000))
    End Sub

    <Fact>
    Public Sub Timer_ProgramOfAnotherAccount_IsNotRecorded()
        Schedule(24, 0, 24, 0, 48)
        Run("useradd", "er17other")
        Start()
        Browser = RunBrowser("er17mine")
        File.Copy("/bin/sleep", Path.Combine(Home, "er17theirs"))
        Dim Theirs As Process = Process.Start(New ProcessStartInfo("setpriv", "--reuid=er17other --regid=er17other --clear-groups " & Path.Combine(Home, "er17theirs") & " 60") With {.UseShellExecute = False})
        Tick(120)
        Theirs.Kill() : Theirs.WaitForExit()
        Run("userdel", "er17other")
        Assert.Equal(1, CInt(TestDb.Scalar("SELECT Count(*) FROM UsrProgramTransactionDetail WHERE ProgramName='er17mine'")))
        Assert.Equal(0, CInt(TestDb.Scalar("SELECT Count(*) FROM UsrProgramTransactionDetail WHERE ProgramName LIKE '%er17theirs'")))
    End Sub

    <Fact>
    Public Sub Timer_AfterInternetSlot_MarksExpiryAndClosesBrowsers()
        Schedule(24, 0, 24, 0, Math.Max(2 * Now.Hour - 1, 0))
        Browser = RunBrowser("chrome")
        Start()
        Tick(60)
        Assert.True(Browser.WaitForExit(5000))
        Assert.True(File.Exists(Path.Combine(Home, "config", "InternetExpired.txt")))
        Assert.Equal(0, Setting("NoBrowserOptions"))
        Assert.Contains("Warning", Dialogs)
    End Sub

    <Fact>
    Public Sub Timer_SuspendedAccount_IsLeftFree()
        Schedule(24, 0, Math.Max(Now.Hour - 1, 0), 0, 48)
        TestDb.Exec("INSERT INTO UsrSuspendedRestriction(UsrAccountID_FK,RestrictionFromDate,RestrictionEndDate) VALUES ('" & User & "',#" & Today.AddDays(-1).ToString("MM\/dd\/yyyy") & "#,#" & Today.AddDays(1).ToString("MM\/dd\/yyyy") & "#)")
        Start()
        Tick(10)
        Assert.False(LoggedOff)
        Assert.DoesNotContain("PROXY", PacFile)
        Assert.Equal(0, Setting("ProxyEnable"))
    End Sub

    <Fact>
    Public Sub SessionEnd_ClosesTheDatabase()
        Schedule(24, 0, 24, 0, 48)
        Start()
        Tick(10)
        Dim Db As EvleVel.Common = GetType(FrmMain).GetField("common", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Agent)
        Assert.Equal(ConnectionState.Open, Db.conn.State)
        ' WM_QUERYENDSESSION, as Windows asks before the session ends.
        GetType(FrmMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Agent, {Message.Create(Agent.Handle, 17, IntPtr.Zero, IntPtr.Zero)})
        Assert.Equal(ConnectionState.Closed, Db.conn.State)
    End Sub

End Class
