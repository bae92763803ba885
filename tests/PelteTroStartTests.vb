Imports System.Reflection
Imports Xunit
Imports PelteTro

''' <summary>
''' PelteTro's start (admin gate, splash routing) and its first windows: adding an account through
''' frmUserCreate, the first admin password through frmCreateAdminPassword.
''' </summary>
Public Class PelteTroStartTests

    ''' <summary>The Windows tools the code starts (net.exe, shutdown.exe) are the stand-ins, as in the start command.</summary>
    Shared Sub New()
        Dim tools As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "stubs", "bin"))
        Environment.SetEnvironmentVariable("PATH", tools & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' Answers each message box the code shows, recording its text.
    ''' </summary>
    Private Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Public Answer As DialogResult = DialogResult.OK
        Private ReadOnly timer As New Timer With {.Interval = 100}

        Public Sub New()
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If f.GetType().Name = "MessageBoxForm" Then
                            Texts.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                            f.DialogResult = Answer
                        End If
                    Next
                End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(done(), "timed out")
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    Private Shared Sub Click(ByVal ctrl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, {EventArgs.Empty})
    End Sub

    ''' <summary>Puts the account running the tests into the Administrators group, or takes it out.</summary>
    Private Shared Sub SetAdministrator(ByVal member As Boolean)
        Run("groupadd", "-f Administrators")
        Run("gpasswd", If(member, "-a ", "-d ") & Environment.UserName & " Administrators")
    End Sub

    ''' <summary>PelteTro's start (My.MyApplication's Startup), as the program's Run raises it.</summary>
    Private Shared Function Start() As Object
        Dim app As Object = Activator.CreateInstance(GetType(SplashScreen).Assembly.GetType("PelteTro.My.MyApplication"), True)
        CallProtected(app, "OnStartup", New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {})))
        Return app
    End Function

    Private Shared Function CallProtected(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' The text of the message box that the start shows, if any. The start runs on a thread of its own that is
    ''' aborted while the message shows, so the End that follows a refusal never runs in the test host.
    ''' </summary>
    Private Shared Function MessageOfStart() As String
        Dim shown As String = Nothing
        Dim starter As New Threading.Thread(Sub() Start())
        starter.Start()
        Dim limit As Date = Now.AddSeconds(20)
        Do While shown Is Nothing AndAlso starter.IsAlive AndAlso Now < limit
            Threading.Thread.Sleep(50)
            Try
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box IsNot Nothing Then shown = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            Catch ex As InvalidOperationException
            End Try
        Loop
        starter.Abort()
        starter.Join()
        Return shown
    End Function

    <Fact>
    Public Sub StartRefusesNonAdministratorAndLetsAdministratorReachSplash()
        TestDb.Fresh()
        Try
            SetAdministrator(False)
            Assert.Contains("is not a Child Safe Parental Control Administrator", MessageOfStart())

            SetAdministrator(True)
            EvleVel.Common.gWarningNotificationType = ""
            Dim app As Object = Start()
            Assert.Equal("Y", EvleVel.Common.gWarningNotificationType)
            CallProtected(app, "OnCreateMainForm")
            Using splash As Form = app.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
                Assert.IsType(Of SplashScreen)(splash)
            End Using
        Finally
            SetAdministrator(True)
        End Try
    End Sub

    <Fact>
    Public Sub SplashRoutesByStoredPasswordAndEndsWithTheRoutedWindow()
        TestDb.Fresh()
        Dim splash As New SplashScreen
        splash.Show()
        PumpUntil(Function() OpenForm(Of frmCreateAdminPassword)() IsNot Nothing)
        Assert.False(splash.Visible)
        OpenForm(Of frmCreateAdminPassword)().Close()
        PumpUntil(Function() splash.IsDisposed)

        TestDb.Exec("UPDATE [setup] SET [Password]='secret'")
        splash = New SplashScreen
        splash.Show()
        PumpUntil(Function() OpenForm(Of frmMain)() IsNot Nothing)
        OpenForm(Of frmMain)().Close()
        PumpUntil(Function() splash.IsDisposed)
    End Sub

    <Fact>
    Public Sub AddingAccountWritesAccountAndProfileDefaults()
        TestDb.Fresh()
        Const name As String = "pcstestnew"
        SetAdministrator(True)
        Try
            Using f As New frmUserCreate, boxes As New MessageBoxes
                f.Show()
                GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.dgvRestrictionLevel, {New DataGridViewCellEventArgs(0, 0)})
                f.txtPwd.Text = "pw1234"
                f.txtConfirmPwd.Text = "pw1234"
                ' a taken name is refused and the form stays open for another one
                f.txtUserName.Text = "root"
                Click(f.pbxOK)
                Assert.True(f.Visible)
                f.txtUserName.Text = name
                Click(f.pbxOK)
                Assert.Contains("not available", boxes.Texts(0))
                Assert.Contains("has been created successfully", boxes.Texts(1))
            End Using
            Assert.Equal(1L, CLng(TestDb.Scalar("SELECT UsrProfileID_FK FROM UsrAccountMaster WHERE UsrLogInName='" & name & "'")))
            Assert.True(EvleVel.Common.VerifyPassword("pw1234", CStr(TestDb.Scalar("SELECT UsrPwd FROM UsrAccountMaster WHERE UsrLogInName='" & name & "'"))))
            For Each pair In {({"TrnWebFilterCategory WHERE UserID_FK", "MstDefaultWebFiltering"}),
                              ({"UsrWindowsConfigRestriction WHERE UsrAccountID_FK", "MstDefaultAdvancedRestriction"}),
                              ({"UsrProgramBlocked WHERE UsrAccountID_FK", "MstDefaultProgramBlock"})}
                Dim expected As Long = CLng(TestDb.Scalar("SELECT COUNT(*) FROM " & pair(1) & " WHERE ForChild='Y'"))
                Assert.True(expected > 0)
                Assert.Equal(expected, CLng(TestDb.Scalar("SELECT COUNT(*) FROM " & pair(0) & "='" & name & "'")))
            Next
        Finally
            Run("userdel", "-r " & name)
        End Try
    End Sub

    <Fact>
    Public Sub AdminPasswordIsStoredOnlyWhenLongEnoughAndConfirmed()
        TestDb.Fresh()
        Using f As New frmCreateAdminPassword, boxes As New MessageBoxes
            f.Show()
            For Each entry In {({"abc", "abc"}), ({"abcd", "abce"}), ({"abcd", "abcd"})}
                f.txtNewPassword.Text = entry(0)
                f.txtConfirmNewPassword.Text = entry(1)
                Click(f.pbxOK)
                If entry(1) <> "abcd" Then Assert.True(IsDBNull(TestDb.Scalar("SELECT [Password] FROM [setup]")))
            Next
            Assert.Contains("greater than 3", boxes.Texts(0))
            Assert.Contains("does not match", boxes.Texts(1))
            ' stored salted and hashed, not as typed
            Dim stored As String = CStr(TestDb.Scalar("SELECT [Password] FROM [setup]"))
            Assert.NotEqual("abcd", stored)
            Assert.True(EvleVel.Common.VerifyPassword("abcd", stored))
            Dim home As frmUser = OpenForm(Of frmUser)()
            Assert.True(home.bReboot)
            home.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HomeStaysUsableAfterEditIsCancelled()
        TestDb.Fresh()
        SetAdministrator(True)
        Using home As New frmUser, boxes As New MessageBoxes, tm As New Timer With {.Interval = 50}
            home.Show()
            AddHandler tm.Tick, Sub()
                                    Dim edit As frmEditUser = OpenForm(Of frmEditUser)()
                                    If edit Is Nothing Then Return
                                    tm.Stop()
                                    Click(edit.pbxCancel)
                                End Sub
            tm.Start()
            Click(home.pbxEditUser)
            Assert.False(tm.Enabled, "frmEditUser did not open")
            Assert.True(home.Enabled)
        End Using
    End Sub

End Class
