' Enforces per-user computer time limits on the main form, using settings held in shared Common
' globals. GetUserDefaults must run first: it loads the user's profile and today's and tomorrow's
' allowed hour slots, warning settings and email settings, and starts WarningTimer.
' ValidateLogOutTime checks the clock against the comma-separated slot hours. LogOffUser sums the
' minutes already logged today or this week against the profile's allowed hours. Both show a
' single tray warning once remaining minutes fall within gInitialWarningTime, gated by
' gComputerWarningCount and stored in lngRemComputerHours. InsertUsrLogin writes a session row and
' keeps its id in MaxUsrTransID for ComputerUsageHoursExpired.
Imports System.Threading

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
#Region "Declaration"

#Region "Class Variables"

    'Comman Lib.

#End Region

#Region "Functions/Subs"

    ''' <summary>
    ''' Returns True when the time is outside every allowed pair or a near-midnight slot has ended,
    ''' and False otherwise. From and To entries are hour numbers paired by position, and each is
    ''' turned into a time today by getFormatTimeComp. A warning ends the call early with False, so
    ''' later slots are not examined.
    ''' </summary>
    Private Function ValidateLogOutTime() As Boolean
        Try
            ' Every Exit Function reached before another assignment returns this False, for
            ' example after a near-midnight warning.
            ValidateLogOutTime = False
            Dim strUsr = username
            Dim splitTimeSlots(), strToTime, strFromTime, strAllowedStTime As String
            Dim splitFromTime() As String
            strToTime = ""
            strFromTime = ""
            strAllowedStTime = ""

            ' Returns True at once for an empty To list or when both lists are exactly "0". An
            ' empty From list with a non-empty To list does not take this path.
            If Trim(common.gComputerToTime) = "" Or (Trim(common.gComputerFromTime) = "0" And Trim(common.gComputerToTime) = "0") Then
                'COMPUTER USAGE DURATION NOT SET ?
                'NO. LOGOFF OR TIMER CHECK REQ.
                ValidateLogOutTime = True
                Exit Function
            End If

            strToTime = Trim(common.gComputerToTime)
            ' Entries are not trimmed here; Val later skips spaces and reads the leading number,
            ' so " 17" counts as 17.
            splitTimeSlots = strToTime.Split(",")
            strFromTime = Trim(common.gComputerFromTime)
            splitFromTime = strFromTime.Split(",")

            ' The loop stops on expiry in the near-midnight branch or on the first warning;
            ' otherwise the value set by the last pass is returned.
            For i As Integer = 0 To splitTimeSlots.Length - 1

                ' This is the near-midnight case. During the 23 and 00 hours, when this slot's end
                ' is not the literal 23:59:59 and the next day's from value is not "0", the end of
                ' slot i is checked, and a time before every from time also counts as expired.
                If (Not splitTimeSlots(i).ToString.Trim.Equals("23:59:59")) And (Not nextday_computerfrom = "0") And _
                    (Now.ToString("HH:mm:ss").StartsWith("23:") Or Now.ToString("HH:mm:ss").StartsWith("00:")) Then

                    Dim lngMin As Long
                    ' Seconds to slot end, divided by 60; storing the Double in a Long rounds half
                    ' to even. So 599 s gives 9.98 and becomes 10, and 150 s gives 2.5 and becomes
                    ' 2. Past the end the value is negative.
                    lngMin = DateDiff(DateInterval.Second, Now, Convert.ToDateTime(getFormatTimeComp(Val(splitTimeSlots(i)))))
                    lngMin = lngMin / 60

                    ' Example with To "24", From "9" and a next-day From other than "0". At 00:30
                    ' the slot end 23:59:59 today is not reached, but 00:30 precedes 09:00, so
                    ' BeforeAllFromTimes makes this return True. At 23:50 neither test holds and
                    ' lngMin is 10.
                    If Now >= (Convert.ToDateTime(getFormatTimeComp(Val(splitTimeSlots(i))))) Or BeforeAllFromTimes(splitFromTime) Then
                        'timer expired
                        ValidateLogOutTime = True
                        Exit Function

                    ElseIf lngMin <= Val(Common.gInitialWarningTime) Then

                        ' The warning shows only for notification type "Y" while the count is 0.
                        ' Setting the count to 1 blocks further warnings on later calls for as
                        ' long as it stays nonzero. The function returns False here.
                        If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                            ShowNotifyIcon("Computer Restrictions", "You have " & lngMin & " min(s) of your allotted timeslot, remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                            If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                            lngRemComputerHours = lngMin
                            Exit Function
                        End If
                    End If
                Else
                    Dim lngMin As Long
                    lngMin = DateDiff(DateInterval.Second, Now, Convert.ToDateTime(getFormatTimeComp(Val(splitTimeSlots(i)))))
                    lngMin = lngMin / 60

                    Dim TotSlotCount As Integer = splitTimeSlots.Length
                    Dim ptr As Integer = i
                    Dim logoff As Object = True

                    ' From j is paired with To j, so the To list needs at least as many entries as
                    ' From. Otherwise the index error reaches the Catch, which logs and exits the
                    ' application. Now inside any pair, both ends inclusive, clears logoff; the
                    ' result does not depend on i.
                    For j As Integer = 0 To splitFromTime.Length - 1

                        If Now >= Convert.ToDateTime(getFormatTimeComp(Val(splitFromTime(j)))) And _
                           Now <= Convert.ToDateTime(getFormatTimeComp(Val(splitTimeSlots(j)))) Then
                            logoff = False
                        End If

                    Next
                    ' logoff is an Object converted to Boolean here. A True value does not exit,
                    ' so the next slot is still examined.
                    ValidateLogOutTime = logoff
                    If Not ValidateLogOutTime Then
                        ' Slot i has already ended while Now is inside another pair, so no warning
                        ' is given for it and the loop moves on.
                        If Now >= (Convert.ToDateTime(getFormatTimeComp(Val(splitTimeSlots(i))))) Then
                        Else
                            ' Both arms apply the same warning test; the split only isolates a
                            ' "24" slot end followed by a next-day From of "0".
                            If nextday_computerfrom = "0" _
                                And splitTimeSlots(i).ToString.Trim.Equals("24") Then
                                If lngMin <= Val(Common.gInitialWarningTime) Then
                                    If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                        ShowNotifyIcon("Computer Restrictions", "You have " & lngMin & " min(s) of your allotted timeslot, remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                        If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                        lngRemComputerHours = lngMin
                                        Exit Function
                                    End If
                                End If
                            Else
                                If lngMin <= Val(Common.gInitialWarningTime) Then
                                    If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                        ShowNotifyIcon("Computer Restrictions", "You have " & lngMin & " min(s) of your allotted timeslot, remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                        If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                        lngRemComputerHours = lngMin
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If

            Next
        Catch ex As Exception
            ' Any failure, such as a time string Convert.ToDateTime rejects, is logged and then
            ' ends the whole application.
            Common.ErrorLog("", Environment.MachineName, Me.Name, "ValidateLogOutTime", ex.Message)
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Maps an hour number to a time string; Convert.ToDateTime places a time-only string on
    ''' today's date. 24 becomes 23:59:59 so the end of day stays on the same date, and 1 becomes
    ''' 00:00:00 rather than 01:00. Every other value goes through PadL.
    ''' </summary>
    Private Function getFormatTimeComp(ByVal dval As Double) As String
        If dval <> 24 And dval <> 1 Then
            getFormatTimeComp = PadL(dval) & ":00:00"
        ElseIf dval = 24 Then
            getFormatTimeComp = "23:59:59"
        ElseIf dval = 1 Then
            getFormatTimeComp = "00:00:00"
        End If
    End Function

    ''' <summary>
    ''' True only when Now is earlier than every From time, and also for an empty array. It returns
    ''' False at the first From time already reached.
    ''' </summary>
    Private Function BeforeAllFromTimes(ByVal splitFromTime() As String) As Boolean
        For Each strFrom As String In splitFromTime
            If Now >= Convert.ToDateTime(getFormatTimeComp(Val(strFrom))) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Turns a grid column index into an hour label, two columns per hour. intColumnNo / 2 is a
    ''' Double rounded half to even into the Integer. Column 27 gives 13.5, then 14, then "2:00 PM";
    ''' 25 gives 12.5, then 12, then "12:00 PM"; 1 gives 0.5, then 0, and keeps the default. Results
    ''' above 24 also keep "12:00 AM".
    ''' </summary>
    Private Function GetTime(ByVal intColumnNo As Integer) As String
        Try
            GetTime = "12:00 AM"

            Dim slotTime As Integer = intColumnNo / 2

            If slotTime >= 12 And slotTime < 24 Then
                ' IIf evaluates both arms and returns an Object, whose ToString gives the hour
                ' digits.
                GetTime = IIf(slotTime > 12, slotTime - 12, slotTime).ToString() & ":00 PM"
            ElseIf slotTime < 12 And slotTime >= 1 Then
                GetTime = slotTime.ToString & ":00 AM"
            ElseIf slotTime = 24 Then
                GetTime = "12:00 AM"
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "GetTime", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' For "Computer" it loads the UsrLogInMaster row of the current session id; any other type
    ''' only builds an empty table. Errors go to a message box here instead of the log and do not
    ''' exit.
    ''' </summary>
    Private Function ComputerUsageHoursExpired(ByVal strType As String) As Boolean
        Dim dttbl As DataTable
        Try
            Dim strDate As String = Now.ToString("dd-MMM-yyyy hh:mm:ss tt")

            If strType = "Computer" Then
                dttbl = New DataTable("UsrLogInMaster")

                Dim reqMinutes As Integer = Val(Common.gProfileComputerHours)

                ' MaxUsrTransID names the current session only after InsertUsrLogin has run.
                Dim strSQL As String = "Select * From UsrLogInMaster Where UsrTransID = " & MaxUsrTransID

                dttbl = common.CreateDataTable(strSQL, dttbl.TableName)

                If dttbl.Rows.Count > 0 Then
                End If
            Else
                dttbl = New DataTable("UsrLogInMaster")
                Dim strSQL As String = ""
            End If
        Catch ex As Exception
            common.MessageShow_Error("ComputerUsageHoursExpired :" & ex.Message.ToString())
        Finally
            GC.Collect()
        End Try
    End Function

    '/*****************************************************************************************************************************
    ' * Purpose          :   To get user preferences
    ' * Functions used   :   To execute Query and create table - CreateDataTable()
    ' * Remarks          :   
    ' * Date             :   18 Mar 2008                                      
    ' *****************************************************************************************************************************/

    Public Sub GetUserDefaults()
        ' Runs five queries in order and keeps only row 0 of each; a query with no rows leaves the
        ' matching globals at their earlier values. ValidateLogOutTime and LogOffUser read what
        ' this fills, so it must run before them.
        Dim strSQL As String
        Dim dttbl As DataTable
        ' Doubling single quotes keeps a name that contains ' inside the SQL literal.
        strSQL = "SELECT * FROM UsrAccountMaster Where UsrLogInName = '" & Replace(username, "'", "''") & "'"
        ' DayOfWeek.ToString yields the English enum name, such as "Monday", which is matched
        ' against the DayName column.
        common.gDayName = Now.DayOfWeek.ToString()

        Try
            dttbl = New DataTable("UsrAccountMaster")
            dttbl = common.CreateDataTable(strSQL, dttbl.TableName)
            If dttbl.Rows.Count > 0 Then
                ' Other fields append "", which turns a DBNull into an empty string; this one has
                ' no such guard, so a null login name throws into the Catch.
                Common.gUserName = dttbl.Rows(0)("UsrLogInName")
                Common.gProfileID = dttbl.Rows(0)("UsrProfileID_FK") & ""
            End If

            strSQL = "SELECT * FROM UsrComp_InternetUsageSpecMaster Where UsrAccountID_FK = '" & Replace(username, "'", "''") & "'" & _
            " AND DayName = '" & common.gDayName & "'"
            dttbl = New DataTable("UsrComp_InternetUsageSpecMaster")
            dttbl = common.CreateDataTable(strSQL, dttbl.TableName)

            If dttbl.Rows.Count > 0 Then
                Common.gProfileComputerHours = dttbl.Rows(0)("ComputerHour") & ""
                Common.gProfileInternetHours = dttbl.Rows(0)("InternetHour") & ""
                common.gComputerAppStyleID = dttbl.Rows(0)("Computer_App_StyleID_FK") & ""
                common.gInternetAppStyleID = dttbl.Rows(0)("Internet_App_StyleID_FK") & ""
                common.gComputerFromTime = dttbl.Rows(0)("Computer_FromTime") & ""
                common.gInternetFromTime = dttbl.Rows(0)("Internet_FromTime") & ""
                common.gComputerToTime = dttbl.Rows(0)("Computer_EndTime") & ""
                common.gInternetToTime = dttbl.Rows(0)("Internet_EndTime") & ""
            End If

            ' Tomorrow's row, found through getday on the next day's DayOfWeek, fills the nextday_
            ' fields. ValidateLogOutTime and LogOffUser compare those fields with "0" in their
            ' near-midnight tests.
            strSQL = "SELECT * FROM UsrComp_InternetUsageSpecMaster Where UsrAccountID_FK = '" & Replace(username, "'", "''") & "'" & _
            " AND DayName = '" & getday(Now.AddDays(1).DayOfWeek) & "'"

            dttbl = New DataTable("UsrComp_InternetUsageSpecMaster")
            dttbl = common.CreateDataTable(strSQL, dttbl.TableName)

            If dttbl.Rows.Count > 0 Then
                nextday_internetfrom = dttbl.Rows(0)("Internet_FromTime") & ""
                nextday_internetto = dttbl.Rows(0)("Internet_EndTime") & ""
                nextday_computerfrom = dttbl.Rows(0)("Computer_FromTime") & ""
                nextday_computerto = dttbl.Rows(0)("Computer_EndTime") & ""
            End If

            strSQL = "SELECT * FROM UsrWarningSettingsMaster"
            dttbl = New DataTable("UsrWarningSettingsMaster")
            dttbl = common.CreateDataTable(strSQL, dttbl.TableName)

            If dttbl.Rows.Count > 0 Then
                Common.gInitialWarningTime = dttbl.Rows(0)("InitialWarningTime") & ""
                Common.gWarningIntervalTime = dttbl.Rows(0)("WarningIntervalTime") & ""
                Common.gWarningNotificationType = dttbl.Rows(0)("WarningNotificationType") & ""
                ' A zero interval becomes half a minute, which the next lines turn into a 30000 ms
                ' timer interval; an interval of 2 gives 120000 ms.
                If Common.gWarningIntervalTime = 0 Then Common.gWarningIntervalTime = 0.5
                WarningTimer.Enabled = True
                WarningTimer.Interval = TimeSpan.FromMinutes(Common.gWarningIntervalTime).TotalMilliseconds
                WarningTimer.Start()
            End If

            strSQL = "SELECT * FROM MstAdminEmailSettings"
            dttbl = New DataTable("MstAdminEmailSettings")
            dttbl = common.CreateDataTable(strSQL, dttbl.TableName)

            If dttbl.Rows.Count > 0 Then
                Common.gWebFiltering = dttbl.Rows(0)("WebFiltering") & ""
                Common.gSMTPServer = dttbl.Rows(0)("SMTPServer") & ""
                Common.gPortNumber = dttbl.Rows(0)("PortNumber") & ""
                Common.gEmailUserName = dttbl.Rows(0)("UserName") & ""
                Common.gEmailAddress = dttbl.Rows(0)("EmailAddress") & ""
                Common.gCompressEmailReports = dttbl.Rows(0)("CompressEmailReports") & ""
            End If

        Catch ex As Exception
            ' A failure is only logged. Globals filled before the failing query keep their new
            ' values and the rest keep their old ones.
            Common.ErrorLog("", Environment.MachineName, Me.Name, "GetUserDefaults", ex.Message)
        Finally
            GC.Collect()
        End Try

    End Sub


    ''' <summary>
    ''' App style 1 counts today's sessions; any other style counts sessions from StartWeekdayDate
    ''' to today. Either way the summed minutes are compared with gProfileComputerHours.
    ''' </summary>
    Private Sub LogOffUser()
        Dim ds As DataSet
        Dim totalUsage As Double, remMinutes As Integer
        Dim strSQL As String
        Try

            If common.gComputerAppStyleID = 1 Then
                'daily basis
                strSQL = "SELECT  sum(datediff('n',LogInDate,LogOutDate)) from UsrLogInMaster " & _
                         "where UsrAccountID_FK='" & Replace(username, "'", "''") & "' and format(LogInDate,'dd-MMM-yyyy')=format(Now,'dd-MMM-yyyy')"
                ds = common.CreateDataSet(strSQL)
                ' A null sum, as with no rows, becomes "" and then 0 through Val. Example: allowed
                ' "2" and 100 minutes used give totalUsage 1.67 and remMinutes 20; with a warning
                ' time of 30 the warning path runs.
                totalUsage = CInt(Val(ds.Tables(0).Rows(0)(0) & "")) / 60
                remMinutes = (CInt(Common.gProfileComputerHours) * 60) - CInt(Val(ds.Tables(0).Rows(0)(0) & ""))

                ' This holds exactly when used minutes reach hours*60, the same point at which
                ' remMinutes drops to 0 or below.
                If totalUsage >= CInt(Common.gProfileComputerHours) Then
                    ShowNotifyIcon("Computer Restrictions", "You have 0 min(s) of your daily alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                    ' Blocks the calling thread for 500 ms; BeginInvoke then queues AutoLogOffUser
                    ' on the form's UI thread without waiting for it.
                    Thread.Sleep(500)
                    'Log-off Now!
                    Dim TaskOption As New TaskDelegate(AddressOf AutoLogOffUser)
                    BeginInvoke(TaskOption)
                Else
                    If remMinutes <= Common.gInitialWarningTime Then

                        ' All three branches run the same once-only warning. They differ only by
                        ' case: the 23 or 00 hour with a To value other than "24", a "24" end
                        ' followed by a next-day From of "0", or anything else.
                        If Not common.gComputerToTime = "24" And Not nextday_computerfrom = "0" _
                            And (Now.ToString("HH:mm:ss").StartsWith("23:") Or Now.ToString("HH:mm:ss").StartsWith("00:")) Then
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your daily alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        ElseIf common.gComputerToTime = "24" And nextday_computerfrom = "0" Then
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your daily alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        Else
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your daily alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        End If
                    End If
                End If
            Else
                'weekly basis
                strSQL = "SELECT  sum(datediff('n',LogInDate,LogOutDate)) from UsrLogInMaster "
                strSQL = strSQL & "where UsrAccountID_FK='" & Replace(username, "'", "''") & "' and "
                ' StartWeekdayDate must be in the dd-MMM-yyyy text form; both sides compare as
                ' yyyymmdd text, which sorts as the dates do.
                strSQL = strSQL & "format(LogInDate,'yyyymmdd')>='" & Date.ParseExact(StartWeekdayDate, "dd-MMM-yyyy", Nothing).ToString("yyyyMMdd") & "' "
                strSQL = strSQL & "and format(LogInDate,'yyyymmdd')<=format(Now,'yyyymmdd')"
                ds = common.CreateDataSet(strSQL)
                ' Integer division; because used minutes are whole, the test below still trips
                ' exactly at hours*60. For example, 119 minutes gives 1.
                totalUsage = CInt(Val(CStr(ds.Tables(0).Rows(0)(0)) & "")) \ 60
                remMinutes = (CInt(Common.gProfileComputerHours) * 60) - CInt(Val(CStr(ds.Tables(0).Rows(0)(0)) & ""))

                If totalUsage >= CInt(Common.gProfileComputerHours) Then
                    ShowNotifyIcon("Computer Restrictions", "You have 0 min(s) of your weekly alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                    Thread.Sleep(500)
                    'Log-off Now!
                    Dim TaskOption As New TaskDelegate(AddressOf AutoLogOffUser)
                    ' As in the daily case, the thread waits 500 ms before AutoLogOffUser is
                    ' queued on the UI thread.
                    BeginInvoke(TaskOption)
                Else
                    If remMinutes <= Common.gInitialWarningTime Then

                        If Not common.gComputerToTime = "24" And Not nextday_computerfrom = "0" _
                            And (Now.ToString("HH:mm:ss").StartsWith("23:") Or Now.ToString("HH:mm:ss").StartsWith("00:")) Then
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your weekly alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        ElseIf common.gComputerToTime = "24" And nextday_computerfrom = "0" Then
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your weekly alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        Else
                            If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gComputerWarningCount) = 0 Then
                                ShowNotifyIcon("Computer Restrictions", "You have " & remMinutes & " min(s) of your weekly alloted time remaining before you will be logged off." & Chr(13) & "Click on the Icon to exit.")
                                If Val(Common.gComputerWarningCount) = 0 Then Common.gComputerWarningCount = 1
                                lngRemComputerHours = remMinutes
                            End If
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any failure, including a non-numeric gProfileComputerHours rejected by CInt, is
            ' logged and ends the application.
            Common.ErrorLog("", Environment.MachineName, Me.Name, "LogOffUser", ex.Message)
            Application.Exit()
        Finally
            GC.Collect()
        End Try
    End Sub

    '/*****************************************************************************************************************************
    ' * Purpose          :   Records time of login in case of manually closing of application
    ' * Functions used   :   To execute data modification query   - CreateDataSet()
    ' * Remarks          :   
    ' * Date             :   18 Mar 2008                                      
    ' *****************************************************************************************************************************/

    Private Sub InsertUsrLogin()

        Try
            Dim ds As DataSet
            Dim strSQL As String

            ' LogInDate and LogOutDate both start at Now, so this row adds zero minutes to
            ' LogOffUser's datediff sums while the two stay equal.
            strSQL = "Insert into UsrLogInMaster(UsrAccountID_FK,LogInDate,LogOutDate)" & _
            "values('" & Replace(username, "'", "''") & "',#" & Now.ToString("dd-MMM-yyyy hh:mm:ss tt") & "#,#" & _
            Now.ToString("dd-MMM-yyyy hh:mm:ss tt") & "#)"
            common.ExecuteDML(strSQL)

            ' Takes the highest UsrTransID across the whole table, or 0 when the table is empty,
            ' as the current session id.
            strSQL = "Select iif(isnull(Max(UsrTransID)) ,0,Max(UsrTransID)) from UsrLogInMaster"
            ds = common.CreateDataSet(strSQL)
            MaxUsrTransID = ds.Tables(0).Rows(0)(0)

        Catch ex As Exception
            ' A failure is only logged, and MaxUsrTransID keeps its previous value.
            Common.ErrorLog("", Environment.MachineName, Me.Name, "InsertUsrLogin", ex.Message)
        Finally
            GC.Collect()
            GC.RemoveMemoryPressure(1024)
        End Try
    End Sub

#End Region
#End Region

End Class
