Imports System.IO
Imports UrlHistoryLibrary

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visits in the browser history up to this time are recorded already; it starts when the agent
    ''' starts.
    ''' </summary>
    Private LastHistoryVisit As DateTime = Now

    ''' <summary>
    ''' Runs one statement, its values given as ? parameters in order. A Select gives back its rows.
    ''' </summary>
    Private Function RunSQL(ByVal strSQL As String, ByVal ParamArray Values() As Object) As DataTable
        Dim dt As New DataTable
        Dim da = common.CreateAdapter(strSQL)
        Try
            For Each Value As Object In Values
                da.SelectCommand.Parameters.AddWithValue("?", Value)
            Next
            If strSQL.StartsWith("Select") Then
                da.Fill(dt)
            Else
                da.SelectCommand.ExecuteNonQuery()
            End If
        Finally
            common.CloseConnection()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Closes this session's row in UsrLogInMaster at the present time, so the usage sums count it.
    ''' </summary>
    Private Sub UpdateUsrLogin()
        RunSQL("Update UsrLogInMaster set LogOutDate=? where UsrTransID=?", Now, MaxUsrTransID)
    End Sub

    ''' <summary>
    ''' Opens a browsing session in UsrInternetLogInMaster, starting and ending now, and keeps its number.
    ''' </summary>
    Private Sub InsertUsrInternetLogin()
        Dim dtNow As DateTime = Now
        RunSQL("Insert into UsrInternetLogInMaster(UsrAccountID_FK,LogInDate,LogOutDate) values(?,?,?)", username, dtNow, dtNow)
        MaxUsrInternetTransID = RunSQL("Select Max(UsrTransID) from UsrInternetLogInMaster where UsrAccountID_FK=?", username).Rows(0)(0)
    End Sub

    ''' <summary>
    ''' Moves the end of the open browsing session to the present time.
    ''' </summary>
    Private Sub UpdateUsrInternetLogin()
        RunSQL("Update UsrInternetLogInMaster set LogOutDate=? where UsrTransID=?", Now, MaxUsrInternetTransID)
    End Sub

    ''' <summary>
    ''' Records in UsrInternetTransactionDetail every visit of the browser history made since the last
    ''' pass. URLs longer than 255 characters keep their first 255.
    ''' </summary>
    Private Sub InternetUsage()
        Dim LastVisit As DateTime = LastHistoryVisit
        list.Clear()
        enumerator.Reset()
        enumerator.GetUrlHistory(list)
        For Each Visit As STATURL In list
            If Visit.LastVisited > LastHistoryVisit Then
                RunSQL("Insert into UsrInternetTransactionDetail(UsrAccountID_FK,SiteName,UsedDateTime) values(?,?,?)", username, Strings.Left(Visit.URL, 255), Visit.LastVisited)
                If Visit.LastVisited > LastVisit Then LastVisit = Visit.LastVisited
            End If
        Next
        LastHistoryVisit = LastVisit
    End Sub

    ''' <summary>
    ''' The Terminal Services session of a process; False when the process cannot be read.
    ''' </summary>
    Private Declare Function ProcessIdToSessionId Lib "kernel32" (ByVal dwProcessId As Integer, ByRef pSessionId As Integer) As Boolean

    ''' <summary>
    ''' Records the programs of this session started since the agent started in UsrProgramTransactionDetail:
    ''' one row per program, from its first start; each pass moves its end to the present time while it runs.
    ''' </summary>
    Private Sub GetProcess()
        Dim Agent As Process = Process.GetCurrentProcess()
        Dim SessionStart As DateTime = Agent.StartTime
        ' Whole seconds, as the database keeps them.
        SessionStart = SessionStart.Date.AddSeconds(Int(SessionStart.TimeOfDay.TotalSeconds))
        Dim dtRecorded As DataTable = RunSQL("Select ProgramName from UsrProgramTransactionDetail where UsrAccountID_FK=? and StartDateTime>=?", username, SessionStart)
        Dim Programs As New Dictionary(Of String, DateTime)
        Dim AgentSessionId, SessionId As Integer
        ProcessIdToSessionId(Agent.Id, AgentSessionId)
        For Each p As Process In Process.GetProcesses()
            Try
                If ProcessIdToSessionId(p.Id, SessionId) AndAlso SessionId = AgentSessionId AndAlso p.StartTime >= SessionStart AndAlso (Not Programs.ContainsKey(p.ProcessName) OrElse p.StartTime < Programs(p.ProcessName)) Then
                    Programs(p.ProcessName) = p.StartTime
                End If
            Catch ex As Exception
                ' A process that has ended meanwhile, or cannot be read, is passed over.
            End Try
        Next
        For Each Program As KeyValuePair(Of String, DateTime) In Programs
            If dtRecorded.Select("ProgramName='" & Program.Key.Replace("'", "''") & "'").Length > 0 Then
                RunSQL("Update UsrProgramTransactionDetail set EndDateTime=? where UsrAccountID_FK=? and ProgramName=? and StartDateTime>=?", Now, username, Program.Key, SessionStart)
            Else
                RunSQL("Insert into UsrProgramTransactionDetail(UsrAccountID_FK,ProgramName,UsageDate,StartDateTime,EndDateTime) values(?,?,?,?,?)", username, Program.Key, Today, Program.Value, Now)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the proxy preferences into user.js of every *.default Firefox profile: the four proxy
    ''' lines already there are replaced, every other line is kept.
    ''' </summary>
    Public Sub SaveFirefoxSettings(ByVal ProxyServer As String, ByVal ProxyPort As String, ByVal ProxyEnable As Integer, ByVal AutoConfigAddress As String)
        Dim ProfilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Mozilla\Firefox\Profiles"
        Dim Prefs() As String = {"user_pref(""network.proxy.http"", """ & ProxyServer & """);", _
                                 "user_pref(""network.proxy.http_port"", " & ProxyPort & ");", _
                                 "user_pref(""network.proxy.type"", " & ProxyEnable & ");", _
                                 "user_pref(""network.proxy.autoconfig_url"", """ & AutoConfigAddress & """);"}
        If Not Directory.Exists(ProfilesFolder) Then Exit Sub
        For Each drSubdir As DirectoryInfo In New DirectoryInfo(ProfilesFolder).GetDirectories("*.default")
            Try
                Dim UserJs As String = ProfilesFolder & "\" & drSubdir.Name & "\user.js"
                Dim Lines As New List(Of String)
                If File.Exists(UserJs) Then Lines.AddRange(File.ReadAllLines(UserJs))
                Lines.RemoveAll(Function(Line) Prefs.Any(Function(Pref) Line.StartsWith(Pref.Substring(0, Pref.IndexOf(",")))))
                Lines.AddRange(Prefs)
                File.WriteAllLines(UserJs, Lines)
            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "SaveFirefoxSettings", ex.ToString)
            End Try
        Next
    End Sub

End Class
