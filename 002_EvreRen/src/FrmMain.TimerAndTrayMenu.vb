Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Security.AccessControl
Imports System.Timers

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form


    Public Sub ChangeInternetConnection()
        Dim count As Integer
        Try
            For count = 0 To InternetStartTime.Length() - 1
                ' The hour is compared without a leading zero, so entries must read "9", not "09",
                ' to match.
                If Equals(System.DateTime.Now.Hour.ToString(), InternetStartTime(count).ToString()) Then
                    Exit For
                End If
            Next
            For count = 0 To InternetEndTime.Length() - 1
                If Equals(System.DateTime.Now.Hour.ToString(), InternetEndTime(count).ToString) Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            System.GC.Collect()
            System.GC.RemoveMemoryPressure(1024)
        End Try
    End Sub

    Private Sub FrmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Hiding on every activation keeps the form off-screen, leaving the tray icon as the only
        ' UI.
        Me.Hide()
    End Sub

    Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        UnhideFirefoxSettings(strUserChromeDormeliaPath)
    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The settings are restored on both closing events, so they are restored however the form
        ' closes.
        UnhideFirefoxSettings(strUserChromeDormeliaPath)
        niPCS.Visible = False
        ' Disposing the tray icon removes it at once instead of leaving it until the mouse passes
        ' over.
        niPCS.Dispose()
        System.GC.Collect()
    End Sub

    Private Sub FrmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim LeftTime As Long
        Dim message As String
        Dim ErrMsg As String


        ''Timers For DORMELIA
        init += 1

        timeUsrLogoutUpdate += 1
        timeUsrProgramUsage += 1
        timewebfilter += 1
        timeusrlogoff += 1

        '' Execution of DORMELIA

        If IsSuspendUser() = True Then
            ' The suspended PAC is written once per suspension. The flag is cleared as soon as the
            ' user is no longer suspended, so the next suspension writes it again.
            If Not (AlreadySuspendSettingSet) Then
                ReSetBrowserPAC()
                AlreadySuspendSettingSet = True
            End If
        Else
            AlreadySuspendSettingSet = False
            Try

                ' Each counter goes up by one per tick and is reset only inside its own block.
                ' Usage and internet checks run every 60th tick, the logoff check every 10th and
                ' the process scan every 120th. A counter below its threshold keeps climbing
                ' across ticks.
                If timeUsrLogoutUpdate >= 60 Then
                    Try
                        UpdateUsrLogin()
                        If IsInternetBrowserOn() Then
                            InternetUsage()
                            Dim FirefoxProfile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Mozilla\Firefox\Profiles"
                            common.DisableFirefoxAddons(FirefoxProfile)
                            ' A zero MaxUsrInternetTransID means no internet session is open, so
                            ' one is inserted before it is updated. When the browser is off, an
                            ' open session gets a final update and the ID is cleared, so the next
                            ' browser start opens a new session.
                            If MaxUsrInternetTransID = 0 Then
                                InsertUsrInternetLogin()
                            End If
                            UpdateUsrInternetLogin()
                        Else
                            If MaxUsrInternetTransID > 0 Then
                                UpdateUsrInternetLogin()
                                MaxUsrInternetTransID = 0
                            End If
                        End If
                    Catch ex As Exception
                        Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Timer1_Tick >=60 : UpdateUsrLogin/InternetUsage", ex.Message)
                    End Try


                    CurrentTime = System.DateTime.Now.ToString("HH:mm:ss")
                    For count As Integer = 0 To UBound(arrFromTime)
                        ' A slot ending at 23:59:59 with nextday_internetfrom "1" is treated as
                        ' running on past midnight during hours 23 and 00. This test must come
                        ' before the range test, because at 00:xx the From time is later than
                        ' CurrentTime and the range test would fail.
                        If (arrToTime(count).ToString.Trim.Equals("23:59:59") And nextday_internetfrom = "1" And (CurrentTime.StartsWith("23:") Or CurrentTime.StartsWith("00:"))) Then
                            RegistryEntryForInternetBlock(True)
                            DisableInternetUser()
                            Exit For
                        ElseIf (CDate(arrFromTime(count)) <= CDate(CurrentTime)) And (CDate(arrToTime(count)) >= CDate(CurrentTime)) Then
                            RegistryEntryForInternetBlock(True)
                            If Common.gWarningNotificationType.Trim() = "Y" And Val(Common.gInternetWarningCount) = 0 Then
                                ' DateDiff counts the minute boundaries crossed. With CurrentTime
                                ' 14:50:00 and a slot ending 15:00:00, LeftTime is 10. The warning
                                ' fires once LeftTime is at or below gInitialWarningTime.
                                LeftTime = DateDiff(DateInterval.Minute, CDate(CurrentTime), CDate(arrToTime(count)))
                                If LeftTime <= Common.gInitialWarningTime Then
                                    If Common.gInternetWarningCount = 0 Then
                                        '' Show Notify Icon Message Here that Internet Time is Going to over within few minutes
                                        ShowNotifyIcon("Internet Restrictions", "You have " & LeftTime & " min(s) remaining of your internet usage time." & vbCr & "Click on the Icon to exit.")
                                        If Val(Common.gInternetWarningCount) = 0 Then
                                            ' Setting the count to 1 means the warning balloon is
                                            ' shown once per slot, not on every 60th tick. Nothing
                                            ' in this method sets it back to 0.
                                            Common.gInternetWarningCount = 1
                                        End If
                                        lngRemInternetHours = LeftTime
                                    End If

                                End If
                            End If
                            DisableInternetUser()
                            Exit For
                        ElseIf count = UBound(arrFromTime) Then
                            ' The last slot is passed too: no slot of the day holds the present time.
                            RegistryEntryForInternetBlock(False)
                        End If
                    Next
                    timeUsrLogoutUpdate = 0
                End If
            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Timer1_Tick >=60 : InsertUsrLogin/InternetUsage", ex.Message)
                ' A failure in any block closes the form. FormClosing and FormClosed then restore
                ' the Firefox settings and remove the tray icon.
                Me.Close()
            End Try

            Try
                If timeusrlogoff >= 10 Then
                    Try
                        If ValidateLogOutTime() Then
                            ShowNotifyIcon("Computer Restrictions", "You have 0 min(s) of your daily alloted timeslot remaining before you will be logged off." & vbCr & "Click on the Icon to exit.")
                            ' The short sleep gives the balloon time to be posted. BeginInvoke
                            ' queues AutoLogOffUser on the UI thread, so it runs only after this
                            ' Tick handler returns.
                            Thread.Sleep(500)
                            Dim aTaskDelegate As New TaskDelegate(AddressOf AutoLogOffUser)
                            Me.BeginInvoke(aTaskDelegate)
                        Else
                            LogOffUser()
                        End If
                    Catch ex As Exception
                        Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Timer1_Tick >=10 : LogOffUser/AutoLogOffUser", ex.Message)
                        Me.Close()
                    End Try
                    timeusrlogoff = 0
                End If
            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Timer1_Tick", ex.Message)
                Me.Close()
            End Try

            '' getting the process and their run time counter
            Try
                If timeUsrProgramUsage >= 120 Then
                    GetProcess()
                    timeUsrProgramUsage = 0
                End If
            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Timer1_Tick >=120 : GetProcess", ex.Message)
                Me.Close()
            End Try

        End If
        System.GC.Collect()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

    End Sub

    Private Sub AboutChildSafeSolutionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutVelraLiaToolStripMenuItem.Click
        Dim frmabt As New frmAbout
        frmabt.ShowDialog()
    End Sub

    Private Sub HideTrayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideTrayToolStripMenuItem.Click
        niPCS.Visible = False
    End Sub

    Private Sub tsmiExtendProgTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiExtendProgTime.Click
        With New frmLogin
            ' The extend items differ from bypass and lock only in which label of frmLogin is made
            ' visible. The form is shown modeless, so this handler returns at once.
            .Label2.Visible = True
            .Show()
        End With
    End Sub

    Private Sub ExtendComputerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtendComputerToolStripMenuItem.Click
        With New frmLogin
            .Label2.Visible = True
            .Show()
        End With
    End Sub

    Private Sub ExtendInternetTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtendInternetTimeToolStripMenuItem.Click
        With New frmLogin
            .Label2.Visible = True
            .Show()
        End With
    End Sub



    Private Sub BypassAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BypassAllToolStripMenuItem.Click
        With New frmLogin
            .Label1.Visible = True
            .Show()
        End With
    End Sub

    Private Sub LockUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockUserToolStripMenuItem.Click
        With New frmLogin
            .Label1.Visible = True
            .Show()
        End With
    End Sub

    Public Sub RebootPC()
        If True Then
            Dim CntWMI As Integer = 0
            Try
                Dim ObjWMIService As Object
                Dim objItem As Object
                Dim colItems As Object
                Dim objWMIOS As Object
                Dim StatusCode As Single
                ObjWMIService = GetObject("Winmgmts:{impersonationLevel=impersonate,(Debug,Shutdown)}")
                colItems = ObjWMIService.InstancesOf("Win32_OperatingSystem")
                For Each objItem In colItems
                    objWMIOS = objItem
                    ' Flag 6 is forced reboot (2 reboot + 4 force). The moniker above asks for the
                    ' Shutdown privilege, without which the call fails.
                    StatusCode = objWMIOS.Win32Shutdown(6, 0)
                    If StatusCode <> 0 Then
                        ' CntWMI rises for every instance whatever the status code. The
                        ' shutdown.exe fallback therefore runs only when no Win32_OperatingSystem
                        ' instance was enumerated, or an exception came before the first call.
                        CntWMI += 1
                    Else
                        CntWMI += 1
                    End If
                Next
                If CntWMI = 0 Then
                    ' Restart (-r), force programs closed (-f), after 5 seconds (-t 5).
                    Shell("Shutdown -r -f -t 5", AppWinStyle.MinimizedFocus)
                End If
            Catch ex As Exception
                If CntWMI = 0 Then
                    Shell("Shutdown -r -f -t 5", AppWinStyle.MinimizedFocus)
                End If
            End Try
        End If
    End Sub


    Private Sub SetBrowserPAC(ByVal Action As Boolean) ''True-Allow, False-Not Allow
        ' Nothing is written when the bypass table has no rows, even in allow mode, so existing
        ' PAC files and registry values stay as they are. Tables(0) must exist.
        If dsBypass.Tables(0).Rows.Count > 0 Then
            Dim bWebFilterAllow As Boolean = False
            Dim FilterString As String = ""
            Dim FirefoxProfile As String = ""
            Dim BrowserPACScriptPath As String = ""
            Dim IExplorerFolder As String = ""
            Dim BrowserPACScriptPathIE As String = ""
            Dim NetScapeProfile As String = ""
            Dim BrowserPACScriptPathNS As String = ""
            Dim sb As New System.Text.StringBuilder
            Dim FolderNameMozilla_Opera_Chrome As String
            Dim strChromeDormeliaPath As String
            Dim bypasskeyword As String
            Try
                FolderNameMozilla_Opera_Chrome = ""
                strChromeDormeliaPath = ""
                FirefoxProfile = ""
                BrowserPACScriptPath = ""
                IExplorerFolder = ""
                BrowserPACScriptPathIE = ""
                NetScapeProfile = ""
                BrowserPACScriptPathNS = ""
                bypasskeyword = ""

                Try
                    FirefoxProfile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Mozilla\Firefox\Profiles"
                    BrowserPACScriptPath = FirefoxProfile + "\BrowserPAC.js"
                    If Directory.Exists(FirefoxProfile) Then
                    Else
                        GC.Collect()
                    End If
                Catch ex As Exception
                End Try

                FolderNameMozilla_Opera_Chrome = ""
                If Directory.Exists(FirefoxProfile) Then
                    Dim di As New DirectoryInfo(FirefoxProfile)
                    ' Only the last matching *.default profile is kept in
                    ' FolderNameMozilla_Opera_Chrome when several exist.
                    Dim profileDirs As DirectoryInfo() = di.GetDirectories("*.default")
                    For Each drSubdir As DirectoryInfo In profileDirs
                        FolderNameMozilla_Opera_Chrome = FirefoxProfile + "\\" + drSubdir.Name + "\\Chrome"
                        strChromeDormeliaPath = FirefoxProfile + "\" + drSubdir.Name
                    Next

                    ' Firefox running with no *.default profile means a fresh install whose
                    ' profile does not exist yet. The user is asked to restart Firefox so the
                    ' settings can be applied later.
                    If (common.CheckProcess("firefox.exe") And profileDirs.Length = 0) Then
                        niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser has not been used by you before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                        common.DisableFirefoxAddons(FirefoxProfile)
                        bWebFilterAllow = True
                    Else
                        If FolderNameMozilla_Opera_Chrome.Trim() = "" Then
                            niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser is installed in this User but never has been used by this user before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                            common.DisableFirefoxAddons(FirefoxProfile)
                            bWebFilterAllow = True
                        Else
                            If Not Directory.Exists(FolderNameMozilla_Opera_Chrome) Then
                                niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser is installed in this User but never has been used by this user before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                                common.DisableFirefoxAddons(FirefoxProfile)
                                bWebFilterAllow = True
                            End If
                        End If
                    End If
                End If


                IExplorerFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer"
                BrowserPACScriptPathIE = IExplorerFolder + "\BrowserPAC.js"
                If Directory.Exists(IExplorerFolder) Then
                Else
                    GC.Collect()
                    ' Creating the folder here makes the IE branch below always run, so
                    ' AutoConfigURL is set even on profiles where IE was never used.
                    Directory.CreateDirectory(IExplorerFolder)
                    GC.Collect()
                End If

                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Netscape\Navigator\Profiles") Then
                    NetScapeProfile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Netscape\Navigator\Profiles"
                    BrowserPACScriptPathNS = NetScapeProfile + "\BrowserPAC.js"
                    If File.Exists(BrowserPACScriptPathNS) Then
                    Else
                    End If
                End If

                sb.AppendLine("// script by Alex Sample 1st May 2010 - which IE,firefox,opera,chrome can use to decide how to route a certain URL//")
                sb.AppendLine("// this can also be used to avoid proxy restriction//")
                sb.AppendLine("")
                sb.AppendLine("")
                sb.AppendLine("function FindProxyForURL(url, host){")
                sb.AppendLine(" if (url.search(""filterservice.example"") > -1) {")
                sb.AppendLine(" return ""DIRECT"";" & vbTab & " // go for proxy application")
                sb.AppendLine("")
                sb.AppendLine("}")
                sb.AppendLine(" else if (url.search(""control.servers.example"") > -1) {")
                sb.AppendLine(" return ""DIRECT"";" & vbTab & " // go for proxy application")
                sb.AppendLine("")
                sb.AppendLine("}")
                sb.AppendLine(" else if (url.search(""filterportal.example"") > -1) {")
                sb.AppendLine(" return ""DIRECT"";" & vbTab & " // go for proxy application")
                sb.AppendLine("")
                sb.AppendLine("}")
                ' The bypass keyword chain and the return written below must stay inside this http
                ' block, so the braces written here and at the closing "}" must stay balanced.
                sb.AppendLine(" if (url.substring(0, 5) == ""http:"") {")
                sb.AppendLine("var port = ""8080"";")
                sb.AppendLine("")

                If Not (Action) Then
                    For CntRow As Integer = 0 To dsBypass.Tables(0).Rows.Count - 1
                        FilterString = ""
                        bypasskeyword = dsBypass.Tables(0).Rows(CntRow)("bypass_Keywords").ToString().Trim().Replace("*", "")
                        ' Keywords are written verbatim as shExpMatch patterns, so their *
                        ' wildcards still apply in the script.
                        FilterString = dsBypass.Tables(0).Rows(CntRow)("bypass_Keywords").ToString() + ""
                        If FilterString.Trim <> "" Then
                            ' Row 0 opens the chain with if and later rows continue it with else
                            ' if. Each match returns DIRECT, skipping the proxy.
                            If (CntRow = 0) Then
                                sb.AppendLine(" if (shExpMatch(url,""" & FilterString & """)) // url contains keywords")
                            Else
                                sb.AppendLine(" else if (shExpMatch(url,""" & FilterString & """)) // url contains keywords")
                            End If
                            sb.AppendLine(" return ""DIRECT""; // no proxy ")
                        End If
                    Next
                    sb.AppendLine(" ")
                End If
                If Action Then
                    sb.AppendLine(" return ""PROXY 127.0.0.1:8082"";" & vbTab & " // go for proxy application")
                Else
                    ' port is the script variable declared above as "8080", not a value from this
                    ' method.
                    sb.AppendLine(" return ""PROXY 127.0.0.1:"" + port;" & vbTab & " // go for proxy application")
                End If
                sb.AppendLine("")
                sb.AppendLine("}")
                sb.AppendLine(" else if (url.substring(0, 4) == ""ftp:"") {")
                If Action Then
                    sb.AppendLine(" return ""PROXY 127.0.0.1:8082"";" & vbTab & " // go for proxy application")
                Else
                    sb.AppendLine(" return ""PROXY 127.0.0.1:8080"";" & vbTab & " // go for proxy application")
                End If
                sb.AppendLine("}")
                sb.AppendLine(" else if (url.substring(0, 7) == ""gopher:"") {")
                sb.AppendLine("return ""DIRECT""; // no proxy ")
                sb.AppendLine("}")
                sb.AppendLine(" else if (url.substring(0, 6) == ""https:"") {")
                If Action Then
                    sb.AppendLine(" return ""PROXY 127.0.0.1:8082"";" & vbTab & " // go for proxy application")
                Else
                    sb.AppendLine("return ""DIRECT""; // no proxy ")
                End If
                sb.AppendLine("}")
                sb.AppendLine("")
                sb.AppendLine("}")
                sb.AppendLine("")

                '' Firefox
                If Directory.Exists(FirefoxProfile) Then
                    If File.Exists(BrowserPACScriptPath) Then
                        Try
                            ' A failed delete is only logged. The StreamWriter below still tries
                            ' to overwrite the file.
                            File.Delete(BrowserPACScriptPath)
                        Catch ex As Exception
                            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SetBrowserPAC-File.Exists(" & BrowserPACScriptPath, ex.ToString)
                        Finally
                            System.GC.Collect()
                        End Try
                    End If
                    If BrowserPACScriptPath.Contains(".js") Then
                        Dim DS As TextWriter = New StreamWriter(BrowserPACScriptPath)
                        Try
                            DS.Write(sb.ToString())
                            DS.Flush()
                            DS.Close()
                            DS.Dispose()
                        Catch ex As Exception
                            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SetBrowserPAC-StreamWriter(" & BrowserPACScriptPath, ex.ToString)
                        End Try
                        ' The Firefox proxy settings are written only after the PAC file exists,
                        ' so they can point at it.
                        CreateBatchForProxyMozila(Action)
                        SetAttributes(BrowserPACScriptPath)
                        ' A profile with its Chrome folder is set up: its menus are hidden and
                        ' Firefox is left running.
                        If Not bWebFilterAllow Then HideFirefoxSettings(strChromeDormeliaPath)
                    End If
                End If
                '' IE
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer") Then

                    System.GC.Collect()

                    BrowserPACScriptPathIE = IExplorerFolder + "\BrowserPAC.js"
                    If File.Exists(BrowserPACScriptPathIE) Then
                        Try
                            File.Delete(BrowserPACScriptPathIE)
                        Catch ex As Exception
                            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SetBrowserPAC-File.Exists(" & BrowserPACScriptPathIE, ex.ToString)
                        Finally
                            System.GC.Collect()
                        End Try
                    End If

                    Try
                        Dim DSIE As TextWriter = New StreamWriter(BrowserPACScriptPathIE)
                        DSIE.Write(sb.ToString())
                        DSIE.Flush()
                        DSIE.Close()
                        DSIE.Dispose()
                        ' SetAttributes runs only when the write succeeded. A failed write skips
                        ' it along with the rest of this Try.
                        SetAttributes(BrowserPACScriptPathIE)
                    Catch ex As Exception
                        Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SetBrowserPAC-StreamWriter(" & BrowserPACScriptPathIE, ex.ToString)
                    End Try

                    ''''''''''''''''''''''' IE Settings '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Dim registryKeyStringIESettings As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
                    Dim registryKeyStringIEPolicy As String = "Software\Policies\Microsoft\Internet Explorer"
                    Dim regryK1IESettings As RegistryKey = Microsoft.Win32.Registry.CurrentUser
                    ' If the key is missing, OpenSubKey returns Nothing and the outer Catch logs
                    ' the error. The registry values are then not written.
                    Dim regryK2IESettings As RegistryKey = regryK1IESettings.OpenSubKey(registryKeyStringIESettings, True)
                    ' AutoConfigURL makes IE use the PAC file written above for every request.
                    regryK2IESettings.SetValue("AutoConfigURL", "file://" + BrowserPACScriptPathIE, RegistryValueKind.String) 'file:////C:\windows\proxy.js
                    regryK2IESettings.SetValue("NoBrowserOptions", "1", RegistryValueKind.DWord) 'Hide Internet Settings in Control Panel and Internet Settings options in Tools menu of Internet Explorer
                    regryK1IESettings.Close()
                    regryK2IESettings.Close()
                End If  '' IE

            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SetBrowserPAC", ex.ToString)
            Finally
                System.GC.Collect()
            End Try
        End If
    End Sub

    Public Sub SaveNetscapeSettings(ByVal ProxyServer As String, ByVal ProxyPort As String, ByVal ProxyEnable As String, ByVal AutoConfigAddress As String)
        Dim ProfilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Netscape\Navigator\Profiles"
        ' Dir returns an empty string when the folder does not exist, so profiles are handled only
        ' when it is present.
        If Not (Dir(ProfilesFolder, FileAttribute.Directory) = "") Then
            Dim di As New DirectoryInfo(ProfilesFolder)
            For Each drSubdir As DirectoryInfo In di.GetDirectories("*.default")
                Try
                    If Not (Dir(ProfilesFolder & "\" & drSubdir.Name & "\user.js", FileAttribute.Normal) = "") Then
                        Dim UserPrefs As StreamReader
                        Dim Settings As String
                        Dim NewLine As String
                        Dim FoundProxyServer As Boolean
                        Dim FoundProxyPort As Boolean
                        Dim FoundProxyEnable As Boolean
                        Dim FoundAutoConfig As Boolean
                        Dim TempFile As StreamWriter
                        UserPrefs = File.OpenText(ProfilesFolder & "\" & drSubdir.Name & "\user.js")
                        Settings = ""
                        NewLine = ""
                        FoundProxyServer = False
                        FoundProxyPort = False
                        FoundProxyEnable = False
                        FoundAutoConfig = False
                        ' Each matching pref line is replaced in place and every other line is
                        ' kept. Lines are joined with CRLF and no newline is left at the end.
                        Do While UserPrefs.Peek <> -1
                            NewLine = UserPrefs.ReadLine
                            If NewLine.Contains("user_pref(""network.proxy.http"", ") Then
                                NewLine = "user_pref(""network.proxy.http"", """ & ProxyServer & """);"
                                FoundProxyServer = True
                            End If
                            If NewLine.Contains("user_pref(""network.proxy.http_port"", ") Then
                                NewLine = "user_pref(""network.proxy.http_port"", " & ProxyPort & ");"
                                FoundProxyPort = True
                            End If
                            If NewLine.Contains("user_pref(""network.proxy.type"", ") Then
                                NewLine = "user_pref(""network.proxy.type"", " & ProxyEnable & ");"
                                FoundProxyEnable = True
                            End If
                            If NewLine.Contains("user_pref(""network.proxy.autoconfig_url"", ") Then
                                NewLine = "user_pref(""network.proxy.autoconfig_url"", """ & AutoConfigAddress & """);"
                                FoundAutoConfig = True
                            End If
                            If Settings.Length = 0 Then Settings = NewLine Else Settings = Settings + vbCrLf & NewLine
                        Loop
                        UserPrefs.Close()
                        ' Prefs missing from the file are appended, so each of the four settings
                        ' appears exactly once after a rewrite.
                        If Not FoundProxyServer Then Settings = Settings & vbCrLf & "user_pref(""network.proxy.http"", """ & ProxyServer & """);"
                        If Not FoundProxyPort Then Settings = Settings & vbCrLf & "user_pref(""network.proxy.http_port"", " & ProxyPort & ");"
                        If Not FoundProxyEnable Then Settings = Settings & vbCrLf & "user_pref(""network.proxy.type"", " & ProxyEnable & ");"
                        If Not FoundAutoConfig Then Settings = Settings & vbCrLf & "user_pref(""network.proxy.autoconfig_url"",""" & AutoConfigAddress & """);"
                        ' The whole file is read and closed before this rewrite, so reading and
                        ' writing never hold the file at the same time.
                        TempFile = File.CreateText(ProfilesFolder & "\" & drSubdir.Name & "\user.js")
                        TempFile.Write(Settings)
                        TempFile.Close()
                    Else
                        Dim TempFile As StreamWriter
                        TempFile = File.CreateText(ProfilesFolder & "\" & drSubdir.Name & "\user.js")
                        TempFile.WriteLine("user_pref(""network.proxy.http"", """ & ProxyServer & """);")
                        TempFile.WriteLine("user_pref(""network.proxy.http_port"", " & ProxyPort & ");")
                        TempFile.WriteLine("user_pref(""network.proxy.type"", " & ProxyEnable & ");")
                        TempFile.WriteLine("user_pref(""network.proxy.autoconfig_url"", """ & AutoConfigAddress & """);")
                        TempFile.Close()
                    End If
                Catch ex As Exception
                    Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SaveNetscapeSettings", ex.ToString)
                Finally
                    System.GC.Collect()
                End Try
            Next
        End If
    End Sub

    Private Sub CreateBatchForProxyNetscape(ByVal Action As Boolean) ''True-Allow, False-Not Allow
        Try
            If Action Then
                ' Proxy type 2 tells the browser to use the autoconfig URL. Only the profile
                ' folder URL is unescaped, and \BrowserPAC.js is appended afterwards. The integer
                ' ports become strings in the call.
                SaveNetscapeSettings("127.0.0.1", 8082, 2, Uri.UnescapeDataString("file:///" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Netscape\Navigator\Profiles") + "\BrowserPAC.js")
            Else
                SaveNetscapeSettings("127.0.0.1", 8080, 2, Uri.UnescapeDataString("file:///" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Netscape\Navigator\Profiles") + "\BrowserPAC.js")
            End If
        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "CreateBatchForProxyNetscape", ex.ToString)
        Finally
            System.GC.Collect()
        End Try
    End Sub

End Class
