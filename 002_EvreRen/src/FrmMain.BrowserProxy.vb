Imports System.IO
Imports System.Text
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Timers
Imports System.Management
Imports System.Management.Instrumentation
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports Microsoft.Win32

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "   Declaration "

    Public Delegate Sub TaskDelegate()
    Public Delegate Sub LogOffDelegate()

#End Region

#Region "    Firefox Proxy Settings "


    ''' <summary>
    '''  This function is used to set proxy in firefox
    ''' </summary>
    ''' <param name="Action"></param>
    ''' <remarks></remarks>
    ''' 
    Private Sub CreateBatchForProxyMozila(ByVal Action As Boolean)
        Try
            Dim MozilaPac As String = "file:///" + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Mozilla\Firefox\Profiles"
            If Action = True Then
                ' True uses port 8082 and False uses 8080. The other arguments are the same.
                SaveFirefoxSettings("127.0.0.1", "8082", 2, Uri.UnescapeDataString(MozilaPac) + "\BrowserPAC.js")
            Else
                SaveFirefoxSettings("127.0.0.1", "8080", 2, Uri.UnescapeDataString(MozilaPac) + "\BrowserPAC.js")
            End If

        Catch exp As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "CreateBatchForProxyMozila", exp.ToString)
        Finally
            GC.Collect()
        End Try


    End Sub
    ''' <summary>
    ''' Hide all firefox options like addons etc
    ''' </summary>
    ''' <param name="strChromeDormeliaPath"></param>
    ''' <remarks></remarks>
    ''' 
    Private Sub HideFirefoxSettings(ByVal strChromeDormeliaPath As String)
        Dim strChromePath As String = strChromeDormeliaPath & "\Chrome"
        strUserChromeDormeliaPath = strChromeDormeliaPath
        Try

            If Not System.IO.Directory.Exists(strChromePath) Then
                System.IO.Directory.CreateDirectory(strChromePath)
            End If
            If (System.IO.Directory.Exists(strChromePath)) Then

                Dim finalstring As New StringBuilder("")
                ' The rules match on visible label text, so menus with a different or translated
                ' label stay visible.
                finalstring.AppendLine("#BrowserPreferences description[control='catProxiesButton']{ display: none !important; }")
                finalstring.AppendLine("#BrowserPreferences #catProxiesButton { display: none !important; }")
                finalstring.AppendLine("#connectionSettings {display: none !important;}")
                finalstring.AppendLine("menuitem[label=""Add-ons""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Web Console""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Get More Tools""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Proxy Selector""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""No Proxy""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""System Proxy""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Auto-detect""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Manage Proxies""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Preferences""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Use proxies based on their pre-defined patterns and priorities""]{ display: none; }")
                finalstring.AppendLine("menu[label=""Proxy Selector""]{ display: none; }")
                finalstring.AppendLine("menuitem[label='Use proxy ""Default"" for all URLs']{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Animate icons when this proxy is in use""]{ display: none; }")
                finalstring.AppendLine("menu[label=""FoxyProxy Standard""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""FoxyProxy Standard""]{ display: none; }")
                finalstring.AppendLine("menu[label=""Go2 proxy""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""Go2 proxy""]{ display: none; }")
                finalstring.AppendLine("menu[label=""AutoProxy Preferences (B)...""]{ display: none; }")
                finalstring.AppendLine("menuitem[label=""AutoProxy Preferences (B)...""]{ display: none; }")
                finalstring.AppendLine("menu[label=""Default""]{ display: none; }")
                finalstring.AppendLine("menu[label=""More""]{ display: none; }")

                Dim W As New System.IO.StreamWriter(strChromePath & "\userChrome.dormelia")
                W.Write(finalstring.ToString)
                W.Flush()
                W.Close()
                W.Dispose()

            End If
        Catch Ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "HideFirefoxSettings", Ex.ToString)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes userChrome.dormelia so the hidden menus show again. Any error is ignored.
    ''' </summary>
    Private Sub UnhideFirefoxSettings(ByVal strChromeDormeliaPath As String)
        Dim strChromePath As String = strChromeDormeliaPath & "\Chrome"
        Try
            If System.IO.File.Exists(strChromePath & "\userChrome.dormelia") Then
                System.IO.File.Delete(strChromePath & "\userChrome.dormelia")
            End If
        Catch ex As Exception

        Finally
            GC.Collect()
        End Try
    End Sub
#End Region

#Region "   Opera Proxy Settings "

    ''' <summary>
    ''' Function used to set Proxy and disable browsing for Opera 
    ''' </summary>
    ''' <param name="Action"></param>
    ''' <remarks></remarks>
    Private Sub CreateBatchForProxyOpera(ByVal Action As Boolean)
        Try
            If Action = True Then
                ' True uses port 8082 and False uses 8080. Both send the Opera profile script path
                ' and a bypass of local names.
                SaveOperaSettings("127.0.0.1", "8082", 1, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile" & "\BrowserPAC.js", True, "")
            Else
                SaveOperaSettings("127.0.0.1", "8080", 1, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile" & "\BrowserPAC.js", True, "")
            End If

        Catch exp As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "CreateBatchForProxyOpera", exp.ToString)
        Finally
            GC.Collect()
        End Try

    End Sub


#End Region


#Region " SaveOperaSettings(ByVal ProxyServer As String, ByVal ProxyPort As String, ByVal ProxyEnable As int, ByVal AutoProxyConfigURL As String, ByVal ProxyBypass As bool, ByVal DefaultHomepage As String)"
    'Function for save the Settings in Opera Configuration files
    Public Sub SaveOperaSettings(ByVal ProxyServer As String, ByVal ProxyPort As String, ByVal ProxyEnable As Integer, ByVal AutoProxyConfigURL As String, ByVal ProxyBypass As Boolean, ByVal DefaultHomepage As String)
        Try
            Dim oInfo As FileInfo
            Dim filepath As String
            Dim Val4 As Integer
            Dim ini1 As iniFileIO

            filepath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile\opera6.ini"
            oInfo = New FileInfo(filepath)
            ' Only an existing opera6.ini is changed. No file is created.
            If oInfo.Exists Then
                ini1 = New iniFileIO
                ' A Nothing server or script URL throws here, and the error is logged.
                If ProxyServer.Length > 0 Then
                    ini1.WriteValue("Proxy", "HTTP Server", ProxyServer.Trim & ":" & ProxyPort.Trim, filepath)
                Else
                    ini1.WriteValue("Proxy", "HTTP Server", "", filepath)
                End If


                ini1.WriteValue("Proxy", "Use HTTP", ProxyEnable, filepath)

                Val4 = 0
                ' Automatic configuration is switched on only when a script URL is given.
                If AutoProxyConfigURL.Length > 0 Then
                    Val4 = 1
                End If


                ini1.WriteValue("Proxy", "Use Automatic Proxy Configuration", Val4, filepath)
                ini1.WriteValue("Proxy", "Automatic Proxy Configuration URL", AutoProxyConfigURL.Trim, filepath)
                Dim Val3 As Integer = 1
                ' This is inverted. Bypass True writes 0 to "Use Proxy On Local Names Check".
                If (ProxyBypass.Equals(True)) Then
                    Val3 = 0
                End If
                ini1.WriteValue("Proxy", "Use Proxy On Local Names Check", Val3, filepath)

                ' An empty home page leaves the existing Home URL unchanged.
                If DefaultHomepage.Length > 0 Then
                    ini1.WriteValue("User Prefs", "Home URL", DefaultHomepage, filepath)
                End If

            End If

        Catch exp As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SaveOperaSettings", exp.ToString)
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

#Region "    Populate_bypasslist(ByRef strUserName as String) "

    Private Sub Populate_bypasslist(ByRef strUserName As String)
        Try
            ' Single quotes are doubled because the user name is placed inside quoted SQL
            ' literals. For example, O'Neil becomes O''Neil.
            Dim strSafeUserName As String = Replace(strUserName, "'", "''")
            ' Start from every bypass keyword, except those the user has as an active, untrusted
            ' restricted site.
            Dim varSqlText As String = "Select bypass_Keywords from UsrBypass_list where bypass_Keywords Not In (SELECT SiteName from UsrSiteRestrictionList where UsrAccountID_FK='" & strSafeUserName & "' and IsTrusted=No and DisableRestriction<>Yes)"
            ' Only whether this query returns any row is used, in the check below.
            Dim varSqlText1 As String = "SELECT * FROM TrnWebFilterCategory WHERE USERID_FK = '" & strSafeUserName & "' AND CategoryID_FK = 73"
            Dim dsFaceBook As DataSet = New DataSet
            dsFaceBook = common.CreateDataSet(varSqlText1)
            Dim dsTrustedSites As DataSet = New DataSet
            dsTrustedSites = common.CreateDataSet("SELECT * from UsrSiteRestrictionList where UsrAccountID_FK='" & strSafeUserName & "' and IsTrusted=Yes and DisableRestriction<>Yes AND UCASE(SiteName) = 'FACEBOOK'")

            ' If the user has a category 73 row and no active trusted entry named FACEBOOK
            ' (compared upper-cased), the two facebook wildcard patterns are left out of the
            ' bypass list.
            If (dsFaceBook.Tables(0).Rows.Count > 0) And dsTrustedSites.Tables(0).Rows.Count = 0 Then
                varSqlText &= " AND bypass_Keywords NOT IN ('*.facebook.*', '*facebook*')"
            End If

            ' The final query text goes through the error log so the built SQL can be seen.
            Common.ErrorLog("", System.Environment.MachineName, "EvreRen:FrmMain", "Populate_bypasslist", varSqlText)


            dsBypass = common.CreateDataSet(varSqlText)

            For i As Integer = 0 To dsBypass.Tables(0).Rows.Count - 1
                Dim strTemp As String = dsBypass.Tables(0).Rows(i).Item("bypass_Keywords").ToString.Trim.Replace("*", "").Replace(".", "")
                ' The list is appended to and never cleared in this method, so it keeps whatever
                ' it held before the call.
                strKeywords_Bypass = strKeywords_Bypass & dsBypass.Tables(0).Rows(i).Item("bypass_Keywords").ToString & ";"
                ' dsKeywordfilter must already be loaded. Otherwise the exception is caught below
                ' and only its message is logged.
                For j As Integer = 0 To dsKeywordfilter.Tables(0).Rows.Count - 1
                    Dim strarr() As String
                    Dim strTemp1 As String = dsKeywordfilter.Tables(0).Rows(j).Item("CategoryDescription").ToString.ToLower.Trim.Replace("http://", "").Replace("www", "").Replace("/", "")
                    strarr = strTemp1.Split(".")
                    For k As Integer = 0 To UBound(strarr)
                        If strTemp = strarr(k) Then
                            Dim strTempBy As String = dsBypass.Tables(0).Rows(i).Item("bypass_Keywords").ToString & ";"
                            ' Replace removes every occurrence of the keyword with its trailing
                            ' semicolon, so duplicates go too.
                            strKeywords_Bypass = strKeywords_Bypass.Replace(strTempBy, "")
                        End If
                    Next k
                Next j
            Next i
        Catch exp As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "Populate_bypasslist", exp.Message)

        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

#Region " 'Function(ByVal Action As Boolean) "
    'Function for disable/enable Browsing and IE Proxy settings
    Private Sub RegistryEntryForInternetBlock(ByVal Action As Boolean)

        ' Needs dsBypass to be filled first. With no bypass rows or an empty override list, no
        ' registry value is touched.
        If dsBypass.Tables(0).Rows.Count > 0 Then
            Try
                Dim strProxyOveride As String = strKeywords_Bypass

                If (strProxyOveride.Trim() <> "") Then
                    Dim strRestrictionPath As String = "Software\Policies\Microsoft\Internet Explorer\Restrictions"
                    Dim strInternetSetting As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
                    Dim regKey As Microsoft.Win32.RegistryKey
                    regKey = Registry.CurrentUser
                    Dim regbowse As RegistryKey = Nothing
                    Try
                        Try
                            ' OpenSubKey returns Nothing for a missing key instead of throwing. In
                            ' that case regbowse stays Nothing and the NoBrowserOptions policy
                            ' below is skipped.
                            regbowse = regKey.OpenSubKey(strRestrictionPath, True)

                        Catch ex As Exception
                            regbowse = regKey.CreateSubKey(strRestrictionPath, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        End Try
                    Catch ex As Exception
                    End Try
                    Dim regIntSet As RegistryKey = regKey.OpenSubKey(strInternetSetting, True)
                    If regbowse Is Nothing Then
                    Else
                        Try
                            regbowse.Close()
                            ' The key is reopened writable before the policy value is set.
                            regbowse = regKey.OpenSubKey(strRestrictionPath, True)
                            If Action = True Then
                                ' SetValue converts the string to a DWORD, so "1" is stored as 1.
                                regbowse.SetValue("NoBrowserOptions", "1", Microsoft.Win32.RegistryValueKind.DWord)
                            Else
                                regbowse.SetValue("NoBrowserOptions", "0", Microsoft.Win32.RegistryValueKind.DWord)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    '' Code to Configure network connections 
                    Try
                        regIntSet.SetValue("ProxyEnable", 1, Microsoft.Win32.RegistryValueKind.DWord)
                        ' The value is written first so that the following DeleteValue with
                        ' throwOnMissing True always finds it.
                        regIntSet.SetValue("User Agent", "", Microsoft.Win32.RegistryValueKind.String)
                        regIntSet.DeleteValue("User Agent", True)
                        ' Each entry in the override list skips the proxy.
                        regIntSet.SetValue("ProxyOverride", strProxyOveride, Microsoft.Win32.RegistryValueKind.String)
                        regIntSet.SetValue("ProxyServer", "")
                    Catch exp As Exception
                        Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "RegistryEntryForInternetBlock:ProxyEnable", exp.Message)
                    End Try

                    ' Both branches write the same local proxy. Action only decides the options
                    ' lock and the time expiry call, and on False it also closes browsers.
                    If Action = True Then
                        regIntSet.SetValue("ProxyServer", "http=127.0.0.1:8080;https=127.0.0.1:8080;ftp=127.0.0.1:8080;", Microsoft.Win32.RegistryValueKind.String)
                        regIntSet.SetValue("NoBrowserOptions", "1", Microsoft.Win32.RegistryValueKind.DWord)
                        ManageInternetTimeExpiry(True)
                        Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "RegistryEntryForInternetBlock:IF TRUE", "TRUE")
                    Else
                        regIntSet.SetValue("ProxyServer", "http=127.0.0.1:8080;https=127.0.0.1:8080;ftp=127.0.0.1:8080;", Microsoft.Win32.RegistryValueKind.String)
                        regIntSet.SetValue("NoBrowserOptions", "0", Microsoft.Win32.RegistryValueKind.DWord)
                        ManageInternetTimeExpiry(False)
                        Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "RegistryEntryForInternetBlock:IF FALSE", "FALSE")
                        bInternetEnabled = False
                        ' The counter limits the message and browser termination to one call while
                        ' it stays at 1 or more.
                        If (Common.gCloseBrowserCount < 1) Then

                            Common.gCloseBrowserCount += 1
                            Dim obj As New TaskDelegate(AddressOf fnc_ShowMsgBx)

                            ' BeginInvoke posts the message box to the UI thread without waiting,
                            ' so browser termination runs without waiting for the user.
                            BeginInvoke(obj)
                            TerminateBrowserProcess()
                        End If

                    End If
                    Try
                        ' Errors while copying settings to dial-up entries are ignored, so the
                        ' keys below are still closed.
                        SetDialUpRegistry(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings\Connections")
                    Catch exp As Exception

                    End Try
                    If regbowse IsNot Nothing Then
                        regbowse.Close()
                    End If
                    regIntSet.Close()
                    regKey.Close()

                End If
            Catch exp As Exception
                Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "RegistryEntryForInternetBlock", exp.Message)
            End Try
        End If
    End Sub

#End Region

#Region "      CheckKeyexist(ByRef key As RegistryKey, ByRef key1 As String,ByRef key2 As String)"

    ''' <summary>
    ''' Copies DefaultConnectionSettings from keyValue into a binary value named after the dial-up
    ''' entry. The source is read from the current user hive, and the target is written through
    ''' HKCUs. Returns True only when the source key opens.
    ''' </summary>
    Private Function CheckKeyexist(ByRef HKCUs As RegistryKey, ByRef keyValue As String, ByRef DialUpName As String) As Boolean

        Dim sKey As String
        Dim key5 As RegistryKey = Nothing
        Dim bValue As Boolean = False
        key5 = HKCUs
        sKey = keyValue
        key5 = Registry.CurrentUser.OpenSubKey(sKey, False)
        If (key5 Is Nothing) Then
            bValue = False
        Else
            Dim sPath2 As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings\Connections"
            ' With the path SetDialUpRegistry passes, the source and the target are the same
            ' Connections key.
            Dim key6 As Microsoft.Win32.RegistryKey = HKCUs.OpenSubKey(sPath2, True)
            key6.SetValue(DialUpName, key5.GetValue("DefaultConnectionSettings"), Microsoft.Win32.RegistryValueKind.Binary)

            bValue = True
        End If
        key5.Close()
        Return bValue
    End Function

    ''' <summary>
    ''' Runs CheckKeyexist for each active RAS connection. It stops at the first entry with dwSize 0
    ''' and skips entries with a blank name.
    ''' </summary>
    Private Sub SetDialUpRegistry(ByRef HKCUs As RegistryKey, ByRef Paths As String)
        Dim objRas As New RAS
        Dim objRc As RAS.RASCONN()
        objRc = objRas.GetRasConnections


        For i As Integer = 0 To objRc.Count - 1
            If objRc(i).dwSize = 0 Then
                Exit Sub
            End If

            If objRc(i).szEntryName.ToString.Trim <> "" Then
                CheckKeyexist(HKCUs, Paths, objRc(i).szEntryName.ToString)
            End If

        Next i
    End Sub


#End Region


#Region "getday(ByRef day As Integer)"
    ''' <summary>
    ''' Maps 1 to Monday through 7 to Sunday. Any other number, including 0, returns an empty
    ''' string. DayOfWeek numbering differs, because there Sunday is 0.
    ''' </summary>
    Private Function getday(ByRef day As Integer) As String
        Dim strReturn As String = ""
        If (day = 1) Then
            strReturn = "Monday"
        ElseIf (day = 2) Then
            strReturn = "Tuesday"

        ElseIf (day = 3) Then
            strReturn = "Wednesday"

        ElseIf (day = 4) Then
            strReturn = "Thursday"

        ElseIf (day = 5) Then
            strReturn = "Friday"

        ElseIf (day = 6) Then
            strReturn = "Saturday"

        ElseIf (day = 7) Then
            strReturn = "Sunday"

        End If
        Return strReturn

    End Function


#End Region

#Region "IsSuspendUser(ByRef dsSuspend As DataSet)"
    ''' <summary>
    ''' Only the first row counts. The user is suspended when today lies in the range with both ends
    ''' included. A missing table, a null field or an unparseable date returns False.
    ''' </summary>
    Private Function IsSuspendUser(ByRef dsSuspend As DataSet) As Boolean
        Dim val As Boolean = False
        Try
            If dsSuspend.Tables(0).Rows.Count > 0 Then

                Dim FromDate As String = dsSuspend.Tables(0).Rows(0).Item("RestrictionFromDate").ToString
                Dim Todate As String = dsSuspend.Tables(0).Rows(0).Item("RestrictionEndDate").ToString

                ' CDate parses with the current culture. Date.Today is midnight, so a start date
                ' with a time of day later on the current day is after Today and does not suspend
                ' until the next day.
                If (CDate(FromDate) <= Date.Today And CDate(Todate) >= Date.Today) Then
                    val = True
                Else
                    val = False
                End If

            Else
                val = False
            End If
        Catch exp As Exception
            val = False
        End Try
        Return val
    End Function
#End Region

#Region "Reset BrowserPAC.js   ReSetBrowserPAC()"
    ''' <summary>
    ''' Needs dsBypass to be filled first. Writes a proxy script that returns DIRECT for http, ftp,
    ''' gopher and https URLs. The script goes into the Firefox Profiles folder and the Internet
    ''' Explorer folder, and each browser is pointed at it.
    ''' </summary>
    Private Sub ReSetBrowserPAC()
        If dsBypass.Tables(0).Rows.Count > 0 Then

            Dim bFlgAddonsStatus As Boolean = False
            Try
                Dim strMozilaPacIE As String = ""
                Dim strMozilaPac As String = ""
                Dim strOperaPac As String = ""
                Dim strOperaPacIE As String = ""
                Dim strOperaPacFF As String = ""
                Dim strMozilaPath As String = ""
                Dim strOperaPath As String = ""
                Dim strMozilaPathIE As String = ""

                strMozilaPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mozilla\Firefox\Profiles"
                If Directory.Exists(strMozilaPath) Then
                    ' This path is set only when the Profiles folder exists. The Firefox write
                    ' below checks the same condition, so it never gets an empty path.
                    strMozilaPacIE = strMozilaPath & "\BrowserPAC.js"
                    If System.IO.File.Exists(strMozilaPacIE) Then
                        Try
                            System.IO.File.Delete(strMozilaPacIE)
                        Catch ex As Exception
                        Finally
                            GC.Collect()
                        End Try

                    End If
                End If

                If Directory.Exists(strMozilaPath) Then
                    Dim di As New IO.DirectoryInfo(strMozilaPath)
                    ' Only profile folders ending in ".default" are considered. The loop keeps the
                    ' Chrome path of the last match only.
                    Dim diar1 As IO.DirectoryInfo() = di.GetDirectories("*.default")
                    Dim dra As IO.DirectoryInfo
                    Dim strMozilaPathPacTemp As String = ""
                    For Each dra In diar1
                        ' VB does not treat backslash as an escape, so this path holds doubled
                        ' separators.
                        strMozilaPathPacTemp = strMozilaPath & "\\" & dra.Name & "\\Chrome"
                    Next

                    'addons will only appear if firefox is installed and used once
                    If common.CheckProcess("firefox.exe") = True And diar1.Length = 0 Then
                        niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser has not been used by you before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                        common.DisableFirefoxAddons(strMozilaPath)

                        bFlgAddonsStatus = True
                    ElseIf strMozilaPathPacTemp.Trim = "" Then
                        niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser is installed in this User but never has been used by this user before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                        common.DisableFirefoxAddons(strMozilaPath)

                        bFlgAddonsStatus = True
                    ElseIf Not Directory.Exists(strMozilaPathPacTemp) Then
                        niPCS.ShowBalloonTip(100000, "Child Safe Solutions", "The Mozilla Firefox Browser is installed in this User but never has been used by this user before. Please restart Firefox once after its first launch for DORMELIA to apply Firefox settings for safe browsing.", ToolTipIcon.Warning)
                        common.DisableFirefoxAddons(strMozilaPath)

                        bFlgAddonsStatus = True
                    End If
                End If


                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile") Then
                    strOperaPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile"
                    strOperaPacFF = strOperaPath & "\BrowserPAC.js"
                    If File.Exists(strOperaPacFF) Then

                    End If
                End If


                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Internet Explorer") Then
                    strMozilaPathIE = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Internet Explorer"
                    strMozilaPac = strMozilaPathIE & "\BrowserPAC.js"
                    If System.IO.File.Exists(strMozilaPac) Then
                        Try

                        Catch ex As Exception
                        Finally
                            GC.Collect()
                        End Try

                    End If
                End If

                Dim finalstring As New StringBuilder()
                finalstring.AppendLine("// script by Garrenix Calnetro 1st May 2010 - which IE,firefox,opera,chrome can use to decide how to route a certain URL//")
                finalstring.AppendLine("// this can also be used to avoid proxy restriction//")
                finalstring.AppendLine("")
                finalstring.AppendLine("")
                finalstring.AppendLine("function FindProxyForURL(url, host){")
                finalstring.AppendLine(" if (url.substring(0, 5) == ""http:"") {")
                finalstring.AppendLine("return ""DIRECT""; // no proxy ")
                finalstring.AppendLine("")
                finalstring.AppendLine("}")
                finalstring.AppendLine(" else if (url.substring(0, 4) == ""ftp:"") {")
                finalstring.AppendLine("return ""DIRECT""; // no proxy ")
                finalstring.AppendLine("}")
                finalstring.AppendLine(" else if (url.substring(0, 7) == ""gopher:"") {")
                finalstring.AppendLine("return ""DIRECT""; // no proxy ")
                finalstring.AppendLine("}")
                finalstring.AppendLine(" else if (url.substring(0, 6) == ""https:"") {")
                finalstring.AppendLine("return ""DIRECT""; // no proxy ")
                finalstring.AppendLine("}")
                finalstring.AppendLine("")
                finalstring.AppendLine("}")
                finalstring.AppendLine("")

                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mozilla\Firefox\Profiles") Then
                    Dim W As New System.IO.StreamWriter(strMozilaPacIE)
                    W.Write(finalstring.ToString)
                    W.Flush()
                    W.Close()
                    W.Dispose()

                    ' Firefox is pointed at the script with port 8082 before the file is hidden.
                    CreateBatchForProxyMozila(True)

                    SetAttributes(strMozilaPacIE)
                End If

                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Internet Explorer") Then
                    ' The file exists once the writer is created, so SetAttributes can hide it
                    ' before the text is flushed.
                    Dim W As New System.IO.StreamWriter(strMozilaPac)
                    Try
                        W.Write(finalstring.ToString)
                        SetAttributes(strMozilaPac)
                    Catch ex As Exception
                        Common.ErrorLog("", System.Environment.MachineName, Me.Name, "ReSetBrowserPAC", ex.ToString)
                    End Try
                    W.Flush()
                    W.Close()
                    W.Dispose()

                    Dim strInternetSetting1 As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
                    Dim regKey As Microsoft.Win32.RegistryKey
                    regKey = Registry.CurrentUser
                    Dim regIntSet1 As RegistryKey = regKey.OpenSubKey(strInternetSetting1, True)

                    ' ProxyEnable 0 lets the script decide routing instead of the fixed proxy.
                    ' RegistryEntryForInternetBlock sets ProxyEnable to 1, so whichever of the two
                    ' runs last decides.
                    regIntSet1.SetValue("AutoConfigURL", strMozilaPac, Microsoft.Win32.RegistryValueKind.String)
                    regIntSet1.SetValue("ProxyEnable", 0, Microsoft.Win32.RegistryValueKind.DWord)
                    regKey.Close()
                    regIntSet1.Close()
                End If

            Catch exp As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "ReSetBrowserPAC", exp.ToString)
            Finally
                GC.Collect()
            End Try
        End If
    End Sub
#End Region

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' The database connection is closed when the session end query arrives. MyBase.WndProc
        ' still runs so the default answer is returned.
        If m.Msg = WM_QUERYENDSESSION Then
            If Not common.conn Is Nothing Then
                common.CloseConnection()
                GC.Collect()
            End If
        End If

        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' On each tick the warning counters are reset, but only when an interval is set, it is 0 or
    ''' more, and the notification type is "Y".
    ''' </summary>
    Private Sub WarningTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WarningTimer.Tick
        If Common.gWarningIntervalTime <> "" Then
            If CDbl(Common.gWarningIntervalTime) >= 0 And Common.gWarningNotificationType.Trim = "Y" Then
                Common.gInternetWarningCount = 0
                Common.gComputerWarningCount = 0
            End If
        End If

    End Sub

#Region "     DeleteBrowsingLog()"
    ''' <summary>
    ''' Empties BrowsingLog.txt instead of deleting it. A missing file is not created.
    ''' </summary>
    Private Sub DeleteBrowsingLog()
        System.GC.Collect()
        Try
            Dim sString As String
            sString = Application.StartupPath

            If System.IO.File.Exists(sString & "\BrowsingLog.txt") = True Then
                System.IO.File.WriteAllText(sString & "\BrowsingLog.txt", "")
            End If
        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "DeleteBrowsingLog()", ex.Message)
        End Try
        System.GC.Collect()
    End Sub

#End Region

    ''' <summary>
    ''' Assigning Hidden replaces all other attributes, so read-only and archive flags are cleared.
    ''' </summary>
    Public Sub SetAttributes(ByVal strPath As String)
        Try

            Dim oInfo As FileInfo
            If (File.Exists(strPath)) Then
                oInfo = My.Computer.FileSystem.GetFileInfo(strPath)
                'Set your attribute(s).
                oInfo.Attributes = FileAttributes.Hidden
            End If

        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName & "-" & System.Environment.UserName, Me.Name, "SetAttributes(" & strPath & ")", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
