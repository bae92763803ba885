Imports System.Reflection
Imports Microsoft.Win32
Imports TalmeNo
Imports Xunit

''' <summary>
''' TalmeNo (007): the password window, and frmUninstall's clean-up of each restricted account.
''' </summary>
Public Class TalmeNoTests

    <Theory>
    <InlineData("s3cret", True)>
    <InlineData("wrong", False)>
    <InlineData("", False)>
    Public Sub PasswordWindowLetsInOnlyTheAdminPassword(ByVal typed As String, ByVal letIn As Boolean)
        Using kit As New CleanUpKit()
            kit.SetAdminPassword("s3cret")
            Using f As New frmValidatePWD()
                f.Show()
                f.Controls("txtNewPassword").Text = typed
                f.Controls("txtConfirmNewPassword").Text = typed
                CleanUpKit.Click(f.Controls("pbxOK"))
                Dim opened As frmUninstall = Application.OpenForms.OfType(Of frmUninstall)().FirstOrDefault()
                Assert.Equal(letIn, opened IsNot Nothing)
                Assert.Equal(letIn, Not f.Visible)
                If opened IsNot Nothing Then opened.Dispose()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UninstallCleansRestrictedAccountAndLeavesUnrestrictedOneAlone()
        Using kit As New CleanUpKit("tnkid", "tnfree")
            kit.Restrict("tnkid")
            Using f As New frmUninstall()
                f.Show()
                Assert.True(f.Controls("pbxOK").Enabled)
            End Using
            Assert.True(kit.Cleaned("tnkid"))
            Assert.True(kit.Untouched("tnfree"))
        End Using
    End Sub

    ''' <summary>The build's output folder, where the programs and their links to mono are.</summary>
    Private Shared ReadOnly bin As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../bin/"))

    <Fact>
    Public Sub UninstallEndsPelteTroStartedAsTheReadmeSays()
        Using kit As New CleanUpKit(), p As Process = Process.Start(New ProcessStartInfo(bin & "PelteTro", bin & "PelteTro.exe") With {.UseShellExecute = False})
            Assert.False(p.WaitForExit(1000))
            Using f As New frmUninstall()
                f.Show()
            End Using
            Assert.True(p.WaitForExit(5000))
        End Using
    End Sub

    <Fact>
    Public Sub UninstallRemovesLockOutShellAndDisableCMD()
        Using kit As New CleanUpKit("tn19kid")
            kit.Restrict("tn19kid")
            kit.LockOut("tn19kid")
            Using f As New frmUninstall()
                f.Show()
            End Using
            Assert.Null(CleanUpKit.Value("tn19kid", CleanUpKit.Winlogon, "Shell"))
            Assert.Null(CleanUpKit.Value("tn19kid", CleanUpKit.CmdPolicy, "DisableCMD"))
        End Using
    End Sub

    ''' <summary>
    ''' Finish ends the program (End), so TalmeNo runs as its own process, started the README's way on
    ''' the tests' folder (its database and shipped Uninstall.bat), and is driven with xdotool as a user
    ''' would: the password twice, then Enter for each question and for Finish (the form's Enter key).
    ''' </summary>
    <Fact>
    Public Sub FinishRunsUninstallBat()
        Const msiExec As String = "MsiExec.exe /I{A78B609F-D300-48EB-B2FC-D3DA6FB6CFC3}"
        Dim log As String = IO.Path.GetTempFileName()
        Using kit As New CleanUpKit()
            kit.SetAdminPassword("s3cret")
            Dim start As New ProcessStartInfo(bin & "TalmeNo", Application.StartupPath & "/TalmeNo.exe") With {.UseShellExecute = False}
            start.EnvironmentVariables("LD_PRELOAD") = bin & "libwinexec.so"
            start.EnvironmentVariables("WINDOWS_HOST_LOG") = log
            Using p As Process = Process.Start(start)
                XdoTool("search --sync --name ""^Harbor Guard Software$"" windowfocus --sync key --delay 50 s 3 c r e t Tab s 3 c r e t Return")
                For i As Integer = 1 To 20
                    If p.WaitForExit(1000) Then Exit For
                    XdoTool("key Return")
                Next
                If Not p.HasExited Then p.Kill()
                Assert.Equal(0, p.ExitCode)
            End Using
        End Using
        ' The batch file runs on after TalmeNo has ended.
        Dim hostLog As String = ""
        For i As Integer = 1 To 50
            hostLog = IO.File.ReadAllText(log)
            If hostLog.Contains(msiExec) Then Exit For
            Threading.Thread.Sleep(200)
        Next
        IO.File.Delete(log)
        Assert.Contains(msiExec, hostLog)
    End Sub

    Private Shared Sub XdoTool(ByVal arguments As String)
        Using x As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False})
            If Not x.WaitForExit(20000) Then x.Kill()
        End Using
    End Sub
End Class

''' <summary>
''' What the TalmeNo and installer clean-up tests share: a fresh database with the given accounts, each
''' with restriction values in its hive (HKEY_USERS\name); the tool stand-ins (net.exe) first on PATH;
''' every message box answered Yes (OK), as the user would.
''' </summary>
Friend NotInheritable Class CleanUpKit
    Implements IDisposable

    Private Const Explorer As String = "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
    Private Const Proxy As String = "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Public Const Winlogon As String = "\software\Microsoft\Windows NT\CurrentVersion\Winlogon"
    Public Const CmdPolicy As String = "\Software\Policies\Microsoft\Windows\System"
    Private ReadOnly db As EvleVel.Common = TestDb.Fresh()
    Private ReadOnly accounts As String()
    Private ReadOnly path As String = Environment.GetEnvironmentVariable("PATH")
    Private WithEvents answer As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New(ByVal ParamArray accounts As String())
        Me.accounts = accounts
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetFullPath(IO.Path.Combine(Application.StartupPath, "../../stubs/bin")) & ":" & path)
        For Each user As String In accounts
            Insert("UsrAccountMaster", "UsrLogInName", user)
            Using k As RegistryKey = Registry.Users.CreateSubKey(user & Explorer)
                k.SetValue("DisallowRun", 1)
                k.SetValue("NoRun", 1)
                k.CreateSubKey("DisallowRun").SetValue("1", "game.exe")
            End Using
            Using k As RegistryKey = Registry.Users.CreateSubKey(user & Proxy)
                k.SetValue("ProxyServer", "127.0.0.1:8080")
            End Using
        Next
    End Sub

    ''' <summary>Gives the account programs, computer/internet hours and an advanced policy.</summary>
    Public Sub Restrict(ByVal user As String)
        Insert("UsrProgramAccessMaster", "UsrAccountID_FK,ProgramName", user, "game.exe")
        Insert("UsrComp_InternetUsageSpecMaster", "UsrAccountID_FK,DayName", user, "Monday")
        Insert("UsrWindowsConfigRestriction", "UsrAccountID_FK,WindowsPolicyID_FK,IsRestricted", user, 1, 1)
    End Sub

    ''' <summary>Locks the account out as PelteTro does: a UsrLockOut row, Winlogon's Shell and DisableCMD.</summary>
    Public Sub LockOut(ByVal user As String)
        Insert("UsrLockOut", "UsrAccountID_FK", user)
        Registry.Users.CreateSubKey(user & Winlogon).SetValue("Shell", "wscript.exe ""LockoutUser.vbs""")
        Registry.Users.CreateSubKey(user & CmdPolicy).SetValue("DisableCMD", 1)
    End Sub

    Public Sub SetAdminPassword(ByVal password As String)
        Dim dt As New DataTable("setup")
        dt.Columns.Add("Password")
        dt.Rows.Add(EvleVel.Common.HashPassword(password))
        db.InsertUpdate(dt, False)
    End Sub

    Private Sub Insert(ByVal table As String, ByVal columns As String, ByVal ParamArray values As Object())
        Dim dt As New DataTable(table)
        For Each name As String In columns.Split(","c)
            dt.Columns.Add(name)
        Next
        dt.Rows.Add(values)
        db.InsertUpdate(dt, True)
    End Sub

    ''' <summary>The program list, the policy value and the proxy are gone (a policy may be left at 0).</summary>
    Public Function Cleaned(ByVal user As String) As Boolean
        Return Registry.Users.OpenSubKey(user & Explorer & "\DisallowRun") Is Nothing AndAlso
            CInt(If(Value(user, Explorer, "NoRun"), 0)) = 0 AndAlso Value(user, Proxy, "ProxyServer") Is Nothing
    End Function

    Public Function Untouched(ByVal user As String) As Boolean
        Return Registry.Users.OpenSubKey(user & Explorer & "\DisallowRun") IsNot Nothing AndAlso
            CInt(Value(user, Explorer, "NoRun")) = 1 AndAlso Value(user, Proxy, "ProxyServer") IsNot Nothing
    End Function

    Public Shared Function Value(ByVal user As String, ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.Users.OpenSubKey(user & key)
            Return If(k Is Nothing, Nothing, k.GetValue(name))
        End Using
    End Function

    ''' <summary>Raises the control's Click, as a mouse click on it would.</summary>
    Public Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Sub answer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then f.DialogResult = DialogResult.Yes
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answer.Dispose()
        Environment.SetEnvironmentVariable("PATH", path)
        For Each user As String In accounts
            Registry.Users.DeleteSubKeyTree(user, False)
        Next
    End Sub
End Class
