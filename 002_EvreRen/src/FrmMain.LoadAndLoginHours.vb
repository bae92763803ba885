' Applies per-user limits on computer and internet use on this machine. Weekly schedules are kept
' in UsrComp_InternetUsageSpecMaster, turned into a "net user /times:" argument and applied
' through cmd.exe. On load, the hidden form exits for members of Administrators or for users with
' no schedule rows. Otherwise it fills shared datasets for keywords, websites, web filter
' categories and suspension, and sums recent internet minutes. Browsers are found or killed by
' process name, and an InternetExpired.txt marker in the ApplicationData folder is removed or
' copied in. Database access goes through common, which also owns the connection that is closed
' after each pass.
Imports System.IO
Imports System.DirectoryServices

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "--- Global Declaration ---"

#End Region


    ''' <summary>
    ''' Replaces a user's weekly schedule with the preset for ProfileID: any existing rows are
    ''' deleted, then one row is inserted for each j from 1 to 7, with the day named by
    ''' GetWeekdayName(j). The preset's hours are written into Common.gProfileComputerHours and
    ''' Common.gProfileInternetHours, which stay set for other code after this call. Errors are
    ''' shown through common.MessageShow_Error rather than rethrown.
    ''' </summary>
    Private Sub ResetComputerUsage(ByRef username As String, ByRef ProfileID As String)
        Dim strsql As String
        ' These two values are written into the Internet_FromTime and Internet_EndTime columns,
        ' not into any style column (see the column order in the inserts).
        Dim strComputerStyle As String = "1"
        Dim ComputerFromTime As String
        Dim ComputerEndTime As String
        Dim strInternetStyle As String = "48"
        Dim ComputerAppStyle As Boolean = False
        Dim InternetAppStyle As Boolean = False
        Dim dsResetSet As New DataSet
        Dim j As Integer
        Try
            'select time/date/day data from UsrComp_InternetUsageSpecMaster
            'check is exist or not 

            Dim strSel As String = "Select * from UsrComp_InternetUsageSpecMaster where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
            ' The delete runs before any profile is checked, so a ProfileID that later fails still
            ' leaves the user with no schedule rows.
            dsResetSet = common.CreateDataSet(strSel)
            If dsResetSet.Tables.Count > 0 Then
                strsql = "Delete from UsrComp_InternetUsageSpecMaster where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(strsql)
            End If

            ' ProfileID is a String compared with numbers, so VB converts it at run time;
            ' non-numeric text throws InvalidCastException, which the Catch reports.
            If ProfileID = 1 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 2
                Common.gProfileInternetHours = 6
                ComputerFromTime = "7"
                ComputerEndTime = "18"
            ElseIf ProfileID = 2 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 3
                Common.gProfileInternetHours = 10
                ComputerFromTime = "7"
                ComputerEndTime = "20"
            ElseIf ProfileID = 3 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 4
                Common.gProfileInternetHours = 14
                ComputerFromTime = "7"
                ComputerEndTime = "22"
            ElseIf ProfileID = 4 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 6
                Common.gProfileInternetHours = 0
                ComputerFromTime = "7"
                ComputerEndTime = "22"
            ElseIf ProfileID = 5 Or ProfileID = 7 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 24
                Common.gProfileInternetHours = 24
                ComputerFromTime = "0"
                ComputerEndTime = "24"
            ElseIf ProfileID = 6 Then
                ComputerAppStyle = True
                InternetAppStyle = True
                Common.gProfileComputerHours = 24
                Common.gProfileInternetHours = 5
                ComputerFromTime = "0"
                ComputerEndTime = "24"

            End If
            ' The same ComputerFromTime and ComputerEndTime are reused across iterations, so a
            ' change made for one day carries into the following days.
            For j = 1 To 7
                ' For profile 4, j = 1 to 5 get the 7 to 22 window and j = 6 and 7 get 7 to 23;
                ' once j passes 5, the later end time stays for the remaining days.
                If ProfileID = 4 Then
                    If j > 5 Then
                        ComputerFromTime = "7"
                        ComputerEndTime = "23"
                    End If
                    ' Both branches build the same statement; only the time change above differs.
                    ' Each True style flag becomes "1" (every preset sets True), and the two dates
                    ' use the dd-MMM-yyyy pattern of the current culture.
                    strsql = "Insert into UsrComp_InternetUsageSpecMaster(UsrAccountID_FK,ProfileID_FK,ComputerHour,Computer_App_StyleID_FK,InternetHour,Internet_App_StyleID_FK,CreatedDate,UpdatedDate,DayName,Computer_FromTime,Computer_EndTime,Internet_FromTime,Internet_EndTime)values('" & Replace(username, "'", "''") & "'," & ProfileID & "," & Common.gProfileComputerHours & "," & IIf(ComputerAppStyle = True, "1", "2") & "," & Common.gProfileInternetHours & "," & IIf(InternetAppStyle = True, "1", "2") & ",'" & (Now).ToString("dd-MMM-yyyy") & "','" & (Now).ToString("dd-MMM-yyyy") & "','" & GetWeekdayName(j) & "','" & ComputerFromTime & "','" & ComputerEndTime & "','" & strComputerStyle & "','" & strInternetStyle & "')"
                Else
                    strsql = "Insert into UsrComp_InternetUsageSpecMaster(UsrAccountID_FK,ProfileID_FK,ComputerHour,Computer_App_StyleID_FK,InternetHour,Internet_App_StyleID_FK,CreatedDate,UpdatedDate,DayName,Computer_FromTime,Computer_EndTime,Internet_FromTime,Internet_EndTime)values('" & Replace(username, "'", "''") & "'," & ProfileID & "," & Common.gProfileComputerHours & "," & IIf(ComputerAppStyle = True, "1", "2") & "," & Common.gProfileInternetHours & "," & IIf(InternetAppStyle = True, "1", "2") & ",'" & (Now).ToString("dd-MMM-yyyy") & "','" & (Now).ToString("dd-MMM-yyyy") & "','" & GetWeekdayName(j) & "','" & ComputerFromTime & "','" & ComputerEndTime & "','" & strComputerStyle & "','" & strInternetStyle & "')"
                End If

                common.ExecuteDML(strsql)
            Next
        Catch ex As Exception
            common.MessageShow_Error(ex.ToString)
        Finally

            GC.Collect()
        End Try

    End Sub


    ''' <summary>
    ''' Builds a schedule string from the user's rows: entries are joined with ";" and each is
    ''' "dayprefix,from-to". Computer_FromTime and Computer_EndTime may hold comma-separated lists,
    ''' which are paired by index, so one day can give several entries. With bToolTip the times go
    ''' through ResetgetFormatTime; otherwise they go through ResetGetTime. SetUserLoginRestrictions
    ''' passes the result to net user /times.
    ''' </summary>
    Public Function GetUserComputerUsage(ByVal strUserName As String, Optional ByVal bToolTip As Boolean = False) As String
        Dim arrFromTime() As String
        Dim arrEndTime() As String
        Dim strsql As String = ""
        Dim strFromTime As String = ""
        Dim strValue As String = ""
        Dim strEndTime As String = ""
        Dim strDayElement As String = ""
        Dim tblComputerUsage As New DataTable("UsrComp_InternetUsageSpecMaster")

        strsql = "SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & Replace(strUserName, "'", "''") & "'"

        tblComputerUsage = common.CreateDataTable(strsql, tblComputerUsage.TableName)

        If tblComputerUsage.Rows.Count > 0 Then
            For intRowsUsageCounter = 0 To tblComputerUsage.Rows.Count - 1
                strFromTime = Trim(tblComputerUsage.Rows(intRowsUsageCounter).Item("Computer_FromTime"))
                arrFromTime = strFromTime.Split(",")
                strEndTime = Trim(tblComputerUsage.Rows(intRowsUsageCounter).Item("Computer_EndTime"))
                arrEndTime = strEndTime.Split(",")
                ' A row whose from and end are each exactly "0" is left out of the string
                ' entirely.
                If arrFromTime.Length = 1 And arrEndTime.Length = 1 And (arrFromTime(0) = "0" And arrEndTime(0) = "0") Then
                    Continue For
                Else
                    ' The end list must have at least as many entries as the from list; with
                    ' fewer, indexing throws, and with no handler here the exception reaches the
                    ' caller.
                    For jjj = 0 To arrFromTime.Length - 1
                        strDayElement = GetDayPrefix(tblComputerUsage.Rows(intRowsUsageCounter).Item("DayName"))
                        If strValue <> "" Then
                            strValue = strValue & ";" & strDayElement & ","
                        Else
                            strValue = strValue & strDayElement & ","
                        End If

                        If bToolTip Then
                            ' The same value goes in as both dval and rval, so ResetgetFormatTime
                            ' takes its whole-hour branch, or its 24 branch; an empty entry
                            ' becomes 0. Example: "7" gives PadL(7) & ":00".
                            strValue = strValue & ResetgetFormatTime(IIf(arrFromTime(jjj) Is DBNull.Value Or arrFromTime(jjj).Length = 0, 0, arrFromTime(jjj)), IIf(arrFromTime(jjj) Is DBNull.Value Or arrFromTime(jjj).Length = 0, 0, arrFromTime(jjj)), False) & "-" & ResetgetFormatTime(IIf(arrEndTime(jjj) Is DBNull.Value Or arrEndTime(jjj).Length = 0, 0, arrEndTime(jjj)), IIf(arrEndTime(jjj) Is DBNull.Value Or arrEndTime(jjj).Length = 0, 0, arrEndTime(jjj)), False)
                        Else
                            ' Val turns empty or non-numeric text into 0 instead of throwing.
                            strValue = strValue & ResetGetTime(Val(arrFromTime(jjj))) & "-" & ResetGetTime(Val(arrEndTime(jjj)))
                        End If
                    Next
                End If
            Next
        End If

        If strValue = "" Then
            ' A single space, not an empty string, is returned when nothing was built; callers
            ' trim it back to empty.
            Return " "
        Else
            Return strValue
        End If
    End Function
    ''' <summary>
    ''' Sets the user's allowed logon times by running "cmd /c net user "name" /times:schedule" with
    ''' no window. It reads the output, waits for the command to exit and shows an error box if the
    ''' exit code is positive. Afterwards it deletes NetUser.bat from the startup folder if present,
    ''' whatever the exit code. Exceptions are rethrown after the process object is disposed.
    ''' </summary>
    Private Sub SetUserLoginRestrictions(ByVal strUserName As String)

        Dim loginTime As Process = Nothing
        Dim attributeValue As Integer
        Dim exitCode As Integer
        Dim userLoginHoursAllowed As String
        Dim strCriticalPath As String
        Dim ex As Exception

        Try

            '-- Set the batch file path -------------------------------------------------------------------
            strCriticalPath = Application.StartupPath & "\NetUser.bat"

            '-- Create new process object -----------------------------------------------------------------
            loginTime = New Process

            '-- Configure a ProcessStartInfo instance ----------------------------------------------------
            loginTime.StartInfo.FileName = "cmd.exe"

            '-- Get user computer usage ------------------------------------------------------------------
            userLoginHoursAllowed = GetUserComputerUsage(strUserName, False)

            '-- Check computer usage & hours -------------------------------------------------------------
            userLoginHoursAllowed = IIf(userLoginHoursAllowed.Trim = "", "", userLoginHoursAllowed)

            '-- Assign the data stored to the arguments variable ----------------------------------------
            loginTime.StartInfo.Arguments = "/c net user """ & strUserName & """ /times:" & userLoginHoursAllowed

            '-- Set UseShellExecute to false for redirection ---------------------------------------------
            loginTime.StartInfo.UseShellExecute = False

            '-- Set RedirectStandardOutput as true to redirect the output --------------------------------
            loginTime.StartInfo.RedirectStandardOutput = True

            '-- Do not show the process window ---------------------------------------------------------
            loginTime.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            loginTime.StartInfo.CreateNoWindow = True

            '-- Start the process --------------------------------------------------------------------------
            loginTime.Start()

            '-- Print the output to the console ----------------------------------------------------------
            System.Console.WriteLine(loginTime.StandardOutput.ReadToEnd)

            '-- Wait to terminate the process -----------------------------------------------------------
            loginTime.WaitForExit()

            ' Output was read to its end before WaitForExit, so the child cannot block on a full
            ' output pipe; ExitCode is only valid after the wait.
            exitCode = loginTime.ExitCode

            '-- Stop the current process if started here -------------------------------------------------
            If exitCode > 0 Then

                attributeValue = 1
                If Not loginTime.HasExited Then loginTime.Kill()

                '-- Throw an alert on the screen about process failure 
                MessageBox.Show("Failed to update the login hours for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else

                attributeValue = 0

            End If

            '-- Remove the batch file from the machine -----------------------------------------------------
            If File.Exists(strCriticalPath) Then
                File.Delete(strCriticalPath)
            End If

        Catch ex

            '-- Throw the exception if occurs -------------------------------------------------------------
            Throw ex

        Finally
            ' Runs on both the success and the rethrow paths, so the process handle is always
            ' released.
            If loginTime IsNot Nothing Then loginTime.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Finds the local account named userName on machineName through the WinNT directory provider
    ''' and returns its lastlogin property as text. The name is compared case-insensitively and only
    ''' User entries count. It returns "" when no user matches or the property is empty. Entries
    ''' that are checked but not returned are disposed inside the loop.
    ''' </summary>
    Public Shared Function GetLastLoginToMachine(ByVal machineName As String, ByVal userName As String) As String

        '-- Create new directory entry instance -------------------------------------------------------
        Dim localhost As New DirectoryEntry("WinNT://" & machineName)
        Dim tempSubEntry As DirectoryEntry = Nothing
        Dim lastLogin As String = ""
        Dim ex As Exception

        Try

            '-- Iterate through each entry of the machine --------------------------------------------------
            For Each tempSubEntry In localhost.Children

                '-- Condition for the schema class and the user id ---------------------------------------
                If tempSubEntry.SchemaClassName = "User" And tempSubEntry.Name.ToLower.ToString = userName.ToLower.ToString Then

                    '-- Read the last login property of the user -----------------------------------------
                    If Not tempSubEntry.Properties.Item("lastlogin").Value Is Nothing Then
                        lastLogin = tempSubEntry.Properties.Item("lastlogin").Value.ToString
                        ' Leaving here keeps tempSubEntry on the matched entry, so the Finally
                        ' block disposes it.
                        Exit For
                    End If

                End If

                tempSubEntry.Dispose()

            Next

        Catch ex

            '-- Throw the exception here -----------------------------------------------------------------
            Throw ex

        Finally
            If tempSubEntry IsNot Nothing Then tempSubEntry.Dispose()
            ' The root entry is disposed before any rethrown exception leaves the method.
            localhost.Dispose()
        End Try

        '-- Finally return the last login time -------------------------------------------------------
        Return lastLogin

    End Function

    ''' <summary>
    ''' Formats an hour as text: equal dval and rval give rval at ":00", dval greater than rval
    ''' gives rval at ":30", and rval 24 gives "23:59", each with ":00" or ":59" seconds when
    ''' bShowSeconds is set. Examples: (7, 7, False) gives PadL(7) &amp; ":00", (7.5, 7, False)
    ''' gives PadL(7) &amp; ":30", (24, 24, False) gives "23:59". When dval is below rval and rval
    ''' is not 24, no branch assigns strTime, so Nothing is returned. Errors are logged under the
    ''' name "getFormatTime".
    ''' </summary>
    Private Function ResetgetFormatTime(ByVal dval As Double, ByVal rval As Double, Optional ByVal bShowSeconds As Boolean = True) As String

        Dim strTime As String
        Dim ex As Exception

        Try

            '-- Run the function here -------------------------------------------------------------------

            If dval = rval And rval <> 24 Then

                If bShowSeconds = True Then

                    strTime = PadL(rval) & ":00:00"
                Else
                    strTime = PadL(rval) & ":00"
                End If
            ElseIf dval > rval And rval <> 24 Then

                If bShowSeconds = True Then

                    strTime = PadL(rval) & ":30:00"
                Else
                    strTime = PadL(rval) & ":30"
                End If
            ElseIf rval = 24 Then
                If bShowSeconds = True Then

                    strTime = "23:59:59"
                Else
                    strTime = "23:59"
                End If
            End If

        Catch ex
            Common.ErrorLog("", _
              Environment.MachineName, _
              Name, _
              "getFormatTime", _
              ex.Message)
        End Try
        '--Function ends
        Return strTime

    End Function

#Region "--- Events ---"

    ''' <summary>
    ''' Startup sequence for the hidden form. Administrators, and users with no schedule rows, end
    ''' the process at once. Otherwise the order is: day names, keyword filters, bypass list,
    ''' browser PAC, login log, user defaults, past internet minutes, current usage, site lists, web
    ''' filter, suspension data, and finally removal of the expiry marker. Any failure is logged,
    ''' and the connection is closed either way.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Hide()
            '-- Check user here -------------------------------------------------------------------------
            If (common.CheckUser(System.Environment.UserName.ToString, "Administrators") = True) Or (Not IsExistuser(System.Environment.UserName.ToString)) Then
                niPCS.Visible = False
                common.CloseConnection()
                End
            End If

            OSname = OSInfo.OSInfo.GetOSName

            '-- Get the current user -----------------------------------------------------------
            username = System.Environment.UserName
            '-- Populate weekday names ------------------------------------------------------------
            FillDayDataset()
            Dim strKeyword As String
            strKeyword = "sELECT C.Keywords as CategoryDescription from TrnWebFilterCategory B,MstKeywordsURLs C "
            strKeyword = strKeyword & "where C.CategoryDescriptionID_FK = B.CategoryID_FK and B.UserID_FK='" & Replace(username, "'", "''") & "' and C.CategoryID_FK=2"
            dsKeywordfilter = common.CreateDataSet(strKeyword)
            Populate_bypasslist(username)
            SetBrowserPAC(False)

            '-- Insert the Login Hours log for the current user -------------------------------------------
            InsertUsrLogin()


            '-- Get user information here -----------------------------------------------------------------------------
            GetUserDefaults()

            ' Uses Access-style SQL to get each distinct day, from six days before today up to but
            ' not including today, on which the user has internet transactions.
            Dim strweek As String
            strweek = "SELECT distinct  format(UsedDateTime,'dd-MMM-yyyy') "
            strweek = strweek & "FROM(UsrInternetTransactionDetail) "
            strweek = strweek & "WHERE UsedDateTime>=dateadd( 'd',-6,Date()) and UsedDateTime<Date()  and UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
            dsWeek = common.CreateDataSet(strweek)

            Dim strinter As String
            ' For each such day, the minutes between that day's first and last transaction are
            ' added. Example: first at 09:00 and last at 10:30 adds 90.
            durInternetused = 0
            Dim ds As DataSet
            For i = 0 To dsWeek.Tables(0).Rows.Count - 1
                strinter = "SELECT DateDiff('n',Min(UsedDateTime),Max(UsedDateTime)) FROM(UsrInternetTransactionDetail) WHERE Format(UsedDateTime,'dd-MMM-yyyy')='" & dsWeek.Tables(0).Rows(i).Item(0).ToString & "'" & " AND UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
                ds = common.CreateDataSet(strinter)
                durInternetused = durInternetused + CInt(ds.Tables(0).Rows(0).Item(0))
            Next

            '-- Call the internet time and computer usage details ------------------------------------------------
            GetUserInternetUsage(username)


            '-- set the tables for Internet data for the current user ----------------------------------------
            dsRestWebsite = common.CreateDataSet("Select SiteName as [Web Sites],UsrSiteListID from UsrSiteRestrictionList where UsrAccountID_FK='" & Replace(username, "'", "''") & "' and IsTrusted=No")
            ' Restricted sites (IsTrusted=No) and trusted sites (IsTrusted=Yes) are kept as
            ' separate tables for the same user.
            dtRestWebsite = dsRestWebsite.Tables(0)

            dsTrustWebsite = common.CreateDataSet("Select SiteName as [Web Sites],UsrSiteListID from UsrSiteRestrictionList where UsrAccountID_FK='" & Replace(username, "'", "''") & "' and IsTrusted=Yes")
            dtTrustWebsite = dsTrustWebsite.Tables(0)
            ' Only categories whose ParentID is not 0 are loaded.
            dsWebfilter = common.CreateDataSet("SELECT A.CategoryDescription from MstWebFilterCategory as A,TrnWebFilterCategory B Where A.CategoryID= B.CategoryID_FK and B.UserID_FK='" & Replace(username, "'", "''") & "' and A.ParentID<>0")
            ' IsSuspendUser reads the first row of this set.
            dsSuspend = common.CreateDataSet("Select * from UsrSuspendedRestriction where UsrAccountID_FK='" & Replace(username, "'", "''") & "'")

            '-Manage the internet time expiry
            ManageInternetTimeExpiry(True)
        Catch ex As Exception
            '-- Write the exception message to the error log	
            Common.ErrorLog("",
              Environment.MachineName,
              Name,
              "FrmMain_Load",
              ex.Message)
        Finally
            common.CloseConnection()
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the user has at least one schedule row. Any error, including a failed
    ''' query, is swallowed and gives False.
    ''' </summary>
    Private Function IsExistuser(ByVal strU As String) As Boolean
        Dim IsExist As Boolean = False
        Try
            Dim strSel As String = "Select * from UsrComp_InternetUsageSpecMaster where UsrAccountID_FK='" & Replace(strU, "'", "''") & "'"
            Dim dsChk As DataSet = common.CreateDataSet(strSel)
            If dsChk.Tables(0).Rows.Count > 0 Then
                IsExist = True
            Else
                IsExist = False
            End If
        Catch ex As Exception

        Finally
            common.CloseConnection()
            GC.Collect()
        End Try

        Return IsExist
    End Function
    Private Function IsInternetBrowserOn() As Boolean
        ' Names are checked in this order and the search stops at the first one running. If Chrome
        ' and Firefox are both open, the result is True at "chrome" and the Firefox branch is
        ' never reached.
        Dim strApps As String() = New String(5) {"chrome", "iexplore", "opera", "navigator", "firefox", "safari"}
        Dim strApp As String
        Dim strMsg As String

        IsInternetBrowserOn = False
        Try
            For Each strApp In strApps
                IsInternetBrowserOn = IsApplicationAlreadyRunning(strApp)
                If IsInternetBrowserOn Then
                    ' An empty strUserChromeDormeliaPath is taken to mean Firefox has not yet been set
                    ' up for this user. Firefox is closed so the settings can be applied.
                    If (strApp = "firefox") And strUserChromeDormeliaPath.Length = 0 Then
                        Try
                            strMsg = "The Mozilla Firefox Browser has not been used by you before." & vbNewLine & "Firefox will be closed now for Family Guard Suite to apply Firefox settings for safe browsing."
                            strMsg = strMsg & vbNewLine & "Please start Firefox again after it has been closed & continue with safe browsing."
                            niPCS.ShowBalloonTip(100000, "Family Guard Suite", strMsg, ToolTipIcon.Warning)
                            common.KillProcess("firefox")
                            common.KillProcess("firefox.exe")
                        Catch ex As Exception
                            Common.ErrorLog("",
                            Environment.MachineName,
                            Name,
                            "IsInternetBrowserOn()-Kill Firefox process",
                            ex.Message)
                        End Try
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' On error the function returns whatever value was last assigned.
            Common.ErrorLog("",
            Environment.MachineName,
            Name,
            "IsInternetBrowserOn()-Checking any of the 6 Exe running or not.",
            ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' GetProcessesByName takes a name without ".exe" and checks processes on the local computer;
    ''' any match counts as running.
    ''' </summary>
    Private Function IsApplicationAlreadyRunning(ByRef ProcName As String) As Boolean
        Dim processes() As Process
        processes = Process.GetProcessesByName(ProcName)
        If processes.Length < 1 Then
            IsApplicationAlreadyRunning = False
        Else
            IsApplicationAlreadyRunning = True
        End If
    End Function

    ''' <summary>
    ''' The user counts as suspended when today falls within the inclusive range of the first row in
    ''' dsSuspend, which FrmMain_Load fills. For example, a range from day 1 to day 3 gives True on
    ''' day 3. A missing dataset or an unparseable date gives False.
    ''' </summary>
    Private Function IsSuspendUser() As Boolean
        'Check suspended date. If it is suspend date then disable login.	
        Dim dtStartDate As String
        Dim dtEndDate As String

        Try
            IsSuspendUser = False
            If dsSuspend.Tables(0).Rows.Count > 0 Then
                dtStartDate = dsSuspend.Tables(0).Rows(0).Item("RestrictionFromDate").ToString
                dtEndDate = dsSuspend.Tables(0).Rows(0).Item("RestrictionEndDate").ToString
                If CDate(dtStartDate) <= Today And CDate(dtEndDate) >= Today Then
                    IsSuspendUser = True
                Else
                    IsSuspendUser = False
                End If
            Else
                IsSuspendUser = False
            End If
        Catch ex As Exception
            IsSuspendUser = False
        End Try
    End Function

    ''' <summary>
    ''' Writes open.bat to the startup folder with one netsh command, without a newline, that
    ''' switches "Local Area Connection" to DHCP. It only writes the file and replaces any existing
    ''' one; errors are shown, not rethrown.
    ''' </summary>
    Private Sub CreateBatchForUnblockInt()
        Dim path As String
        Dim ex As Exception
        Try
            Dim UpdateBatch As New StreamWriter(Application.StartupPath & "\open.bat")
            path = ""
            path = "netsh interface ip set address ""Local Area Connection"" dhcp"
            UpdateBatch.Write(path)
            UpdateBatch.Close()
        Catch ex

            common.MessageShow_Error("CreateBatchForUnblockInt :" & ex.Message.ToString)
        Finally

            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Writes block.bat the same way, with a netsh command that gives the same adapter a fixed
    ''' address and mask.
    ''' </summary>
    Private Sub CreateBatchForBlockInt()
        Dim path As String
        Dim ex As Exception
        Try
            Dim UpdateBatch As New StreamWriter(Application.StartupPath & "\block.bat")
            path = ""
            path = "netsh interface ip set address ""Local Area Connection"" static 192.168.200.100 255.255.255.0"
            UpdateBatch.Write(path)
            UpdateBatch.Close()


        Catch ex
            common.MessageShow_Error("CreateBatchForBlockInt :" & ex.Message.ToString)
        Finally

            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Kills every process whose lowercased name contains "iexplore", "firefox" or "chrome".
    ''' Matching is by substring, so longer names holding these words are killed too. A failure in
    ''' Kill is not handled here and reaches the caller.
    ''' </summary>
    Public Sub TerminateBrowserProcess()
        Dim currentProcess As String = ""
        Dim processList As Process()
        processList = System.Diagnostics.Process.GetProcesses()
        Dim FilterApp As String = "aldetro"
        Dim InternetExplorerApp As String = "iexplore"
        Dim FirefoxApp As String = "firefox"
        Dim ChromeApp As String = "chrome"
        Dim OperaApp As String = "navigator"
        Dim opera As String = "opera"
        Dim safari As String = "safari"
        Dim flock As String = "flock"
        Dim amaya As String = "amaya"
        For Each thread In processList
            If thread.ProcessName.ToLower.Contains(InternetExplorerApp) OrElse thread.ProcessName.ToLower.Contains(FirefoxApp) OrElse thread.ProcessName.ToLower.Contains(ChromeApp) Then
                thread.Kill()
            End If

        Next


    End Sub
    ''' <summary>
    ''' With bEnable True, deletes InternetExpired.txt from the user's ApplicationData folder; with
    ''' False, copies the startup folder's InternetExpired.txt over it. FrmMain_Load calls it with
    ''' True, so the marker is cleared at startup. Every error is swallowed.
    ''' </summary>
    Public Sub ManageInternetTimeExpiry(ByVal bEnable As Boolean)
        Dim strInternetExpired As String
        Dim strInternetExpiredfrom As String
        Dim CommonAppDataPath As String
        Try
            System.GC.Collect()

            CommonAppDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
            strInternetExpiredfrom = Application.StartupPath & "\InternetExpired.txt"
            If Not Directory.Exists(CommonAppDataPath) Then
                Directory.CreateDirectory(CommonAppDataPath)
                System.GC.Collect()
            End If
            strInternetExpired = CommonAppDataPath & "\InternetExpired.txt"
            If bEnable Then
                System.GC.Collect()
                If File.Exists(strInternetExpired) Then
                    File.Delete(strInternetExpired)
                End If
                System.GC.Collect()

            Else
                System.GC.Collect()
                ' The copy overwrites an existing marker; a missing source file throws into the
                ' empty Catch, so no marker is written.
                System.IO.File.Copy(strInternetExpiredfrom, strInternetExpired, True)
            End If
            System.GC.Collect()
        Catch ex As Exception

        Finally

            GC.Collect()
        End Try
    End Sub

#End Region

End Class
