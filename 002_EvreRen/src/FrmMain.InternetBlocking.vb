' Turns this machine's internet access on and off and enforces a per-user time allowance.
' BlockUnblockInternet picks one of two mechanisms from OSname: WMI DHCP lease release/renew, or
' shell verbs on each entry of the Network Connections folder. DisableInternetUser totals the
' user's logged minutes for the day or the week and passes the outcome to
' RegistryEntryForInternetBlock, warning once near the limit. FillDayDataset must run before the
' weekly branch, because it sets StartWeekdayDate. Some routines show errors to the user through
' common.MessageShow_Error; the others write them to Common.ErrorLog.
#Region "Imports"

Imports System.Management
Imports System.DirectoryServices
Imports System.Net.Sockets
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Diagnostics

Imports Shell32
Imports System.Security.Principal
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

#End Region
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tvl True means block and False means unblock. WMI objects are late-bound, so adapter members
    ''' are resolved only at run time.
    ''' </summary>
    Private Sub BlockUnblockInternet(ByVal tvl As Boolean)
        Try
            Dim SearchProcedure As String
            Dim objWMIService, objItem, colItems

            ' Only the exact OS name "Windows Longhorn" takes the DHCP path. Every other value
            ' falls through to the shell-verb path.
            If OSname.Trim = "Windows Longhorn" Then
                SearchProcedure = "."
                objWMIService = GetObject("winmgmts:\\" & SearchProcedure & "\root\cimv2")
                colItems = objWMIService.ExecQuery("Select * From Win32_NetworkAdapterConfiguration ")
                ' Each Win32_NetworkAdapterConfiguration instance gets the same call. Releasing
                ' the lease drops the adapter's DHCP address, and renewing requests a new one.
                For Each objItem In colItems
                    If tvl = True Then
                        objItem.ReleaseDHCPLease()
                    Else
                        objItem.RenewDHCPLease()
                    End If
                Next
            Else
                If tvl = True Then
                    DisableLAN()
                Else
                    EnableLAN()
                End If
            End If

        Catch ex As Exception
            common.MessageShow_Error("BlockUnblockInternet :" & ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the Network Connections item among the Control Panel items, then hands every
    ''' connection in it to EnableExtn.
    ''' </summary>
    Private Sub EnableLAN()

        Try
            Dim LANNIC01 As Folder

            Dim objShell = New Shell32.Shell
            Dim objShellApp = objShell.NameSpace(ShellSpecialFolderConstants.ssfCONTROLS)
            Dim LANConnection As FolderItem
            For Each LANConnection In objShellApp.Items
                If LANConnection.Name = "Network Connections" Then
                    LANNIC01 = LANConnection.GetFolder()
                    Exit For
                End If
            Next
            ' LANNIC01 stays Nothing when no item has that exact name. That happens when the shell
            ' shows a different caption.
            If LANNIC01 Is Nothing Then
                MessageBox.Show("Error - No network folder found")
                Exit Sub
            End If
            For Each LANConnection In LANNIC01.Items
                Debug.WriteLine("Loop 2: " & LANConnection.Name)
                EnableExtn(LANConnection)
            Next
        Catch ex As Exception
            common.MessageShow_Error("EnableLAN :" & ex.Message.ToString)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Reads one connection's context verbs to work out its state. A "En&amp;able" verb means the
    ''' connection is currently disabled, and a "Disa&amp;ble" verb means it is enabled. Names must
    ''' match exactly, including the ampersand accelerator.
    ''' </summary>
    Private Sub EnableExtn(ByVal LANConnection As FolderItem)

        Try
            Dim tstring As String
            Dim tEnable As String
            Dim tDisable As String
            Dim tE As String
            Dim tD As String
            Dim vDisable As FolderItemVerb
            Dim vEnable As FolderItemVerb
            Dim vConnect As FolderItemVerb
            tstring = LANConnection.Name
            tE = ""
            tD = ""
            tEnable = "En&able"
            tDisable = "Disa&ble"
            Dim i As FolderItemVerb
            For Each i In LANConnection.Verbs
                Debug.WriteLine("Loop 3: " & i.Name)
                If i.Name = tEnable Then
                    vEnable = i
                    ' tD = "D" records that an Enable verb was seen, meaning the connection is
                    ' disabled. A later Disable verb would overwrite this to "E".
                    tE = "E"
                    tD = "D"
                End If
                If i.Name = tDisable Then
                    vDisable = i
                    tE = "D"
                    tD = "E"
                End If
                ' Any Connect verb is invoked at once, inside the loop, regardless of the enable
                ' state.
                If i.Name = "C&onnect" Then
                    vConnect = i
                    vConnect.DoIt()
                End If
            Next

            If tD = "E" Then
            End If
            ' Only a connection found disabled is enabled. A connection already enabled (tD = "E")
            ' is left untouched.
            If tD = "D" Then
                vEnable.DoIt()
            End If

        Catch ex As Exception
            common.MessageShow_Error("EnableExtn :" & ex.Message.ToString)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of EnableLAN. It walks the same Network Connections folder and passes each item to
    ''' DisableExtn.
    ''' </summary>
    Private Sub DisableLAN()
        Try

            Dim LANNIC01 As Folder
            Dim tDisable As String
            Dim tEnable As String
            tEnable = "En&able"
            tDisable = "Disa&ble"
            Dim objShell = New Shell32.Shell
            Dim objShellApp = objShell.NameSpace(ShellSpecialFolderConstants.ssfCONTROLS)
            Dim LANConnection As FolderItem
            For Each LANConnection In objShellApp.Items
                Debug.WriteLine("Loop 1: " & LANConnection.Name)
                If LANConnection.Name = "Network Connections" Then
                    LANNIC01 = LANConnection.GetFolder()
                    Exit For
                End If
            Next
            If LANNIC01 Is Nothing Then
                MessageBox.Show("Error - No network folder found")
                Exit Sub
            End If
            For Each LANConnection In LANNIC01.Items
                Debug.WriteLine("Loop 2: " & LANConnection.Name)
                DisableExtn(LANConnection)
            Next
        Catch ex As Exception
            common.MessageShow_Error("DisableLAN :" & ex.Message.ToString)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same verb-based state detection as EnableExtn. It invokes Disable only when a
    ''' Disable verb exists, which means the connection is currently enabled. Errors are logged
    ''' rather than shown.
    ''' </summary>
    Private Sub DisableExtn(ByVal LANConnection As FolderItem)
        Try
            Dim vDisable As FolderItemVerb
            Dim vEnable As FolderItemVerb
            Dim tDisable As String
            Dim tEnable As String
            Dim tE As String
            Dim tD As String
            tE = ""
            tD = ""
            tEnable = "En&able"
            tDisable = "Disa&ble"
            Dim i As FolderItemVerb
            For Each i In LANConnection.Verbs
                Debug.WriteLine("Loop 3: " & i.Name)
                If i.Name = tEnable Then
                    vEnable = i
                    tE = "E"
                    tD = "D"
                End If
                If i.Name = tDisable Then
                    vDisable = i
                    tE = "D"
                    tD = "E"
                End If
            Next


            If tD = "D" Then
            End If
            ' tD = "E" is set only when a "Disa&ble" verb was found, so this branch acts only on
            ' connections the shell reports as enabled.
            If tD = "E" Then
                vDisable.DoIt()
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "DisableExtn", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a batch file from the application folder in a hidden window. Interaction.Shell is
    ''' called without Wait, so control returns before the script finishes.
    ''' </summary>
    Private Sub UnblockInternet()
        Try
            Interaction.Shell(Application.StartupPath & "\open.bat", AppWinStyle.Hide)
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "UnblockInternet", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    Private Sub BlockInternet()
        Try
            Interaction.Shell(Application.StartupPath & "\block.bat", AppWinStyle.Hide)
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "BlockInternet", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Compares minutes logged in UsrInternetLogInMaster against the profile allowance (in hours)
    ''' and decides whether access continues. Both branches produce the same pair of values and take
    ''' the same actions. They differ only in the time window and in whether durInternetused is
    ''' added.
    ''' </summary>
    Private Sub DisableInternetUser()
        Try
            Dim DsLogInDetails As DataSet
            Dim SQLstr As String

            Dim TotalInternetHourUsed As Integer, InternetHoursRemaining As Integer
            ' Style 1 counts today's sessions only. Style 2 counts from StartWeekdayDate (the
            ' Monday of this week) through today.
            If common.gInternetAppStyleID = 1 Then
                ' Uses Access-style SQL: datediff('n', ...) returns minutes, and format() compares
                ' calendar days. Single quotes in the user name are doubled so the string literal
                ' stays intact.
                SQLstr = "SELECT  sum(datediff('n',LogInDate,LogOutDate)) from UsrInternetLogInMaster " & _
                "where UsrAccountID_FK='" & Replace(username, "'", "''") & "' and format(LogInDate,'dd-MMM-yyyy')=format(Now,'dd-MMM-yyyy')"
                DsLogInDetails = common.CreateDataSet(SQLstr)
                If DsLogInDetails.Tables.Count > 0 Then
                    If DsLogInDetails.Tables(0).Rows.Count > 0 Then
                        ' A NULL SUM (no sessions in the window) skips everything. In that case
                        ' neither the block call nor the allow call runs.
                        If Not DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value Then
                            ' Hours used are rounded down, while the remainder is kept in minutes.
                            ' Example: a 2-hour profile with 119 minutes used gives 1 hour used
                            ' and 1 minute left, so access continues. At 120 minutes it gives 2
                            ' hours used and the user is blocked.
                            TotalInternetHourUsed = CInt(IIf(DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value, 0, DsLogInDetails.Tables(0).Rows(0)(0))) \ 60
                            InternetHoursRemaining = CInt(Common.gProfileInternetHours) * 60 - CInt(IIf(DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value, 0, DsLogInDetails.Tables(0).Rows(0)(0)))
                            If TotalInternetHourUsed >= CInt(Common.gProfileInternetHours) Then
                                Common.ErrorLog("", Environment.MachineName & " : EvreRen", Me.Name, "DisableInternetUser : RegistryEntryForInternetBlock(False)", "Internet Hours Used/Left : " & TotalInternetHourUsed & "/" & InternetHoursRemaining)
                                RegistryEntryForInternetBlock(False)
                            Else
                                RegistryEntryForInternetBlock(True)
                                SetBrowserPAC(False)
                                bInternetEnabled = True
                                ' Example: with 100 of 120 minutes used, 20 remain. If
                                ' gInitialWarningTime is 30, the balloon is shown.
                                If InternetHoursRemaining <= Common.gInitialWarningTime Then
                                    ' gInternetWarningCount acts as a once-only latch. Setting it
                                    ' to 1 stops the balloon on later calls until other code
                                    ' resets it.
                                    If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gInternetWarningCount) = 0 Then
                                        ShowNotifyIcon("Internet Restrictions", "You have " & InternetHoursRemaining & " min(s) remaining of your internet usage time." & vbCr & "Click on the Icon to exit.")
                                        If Val(Common.gInternetWarningCount) = 0 Then Common.gInternetWarningCount = 1
                                        lngRemInternetHours = InternetHoursRemaining
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf common.gInternetAppStyleID = 2 Then
                SQLstr = "SELECT SUM(datediff('n',LogInDate,LogOutDate)) from UsrInternetLogInMaster "
                SQLstr = SQLstr & " WHERE UsrAccountID_FK='" & Replace(username, "'", "''") & "' and "
                ' StartWeekdayDate is stored as dd-MMM-yyyy and re-parsed here into yyyyMMdd, so
                ' the text comparison with format(LogInDate,'yyyymmdd') orders correctly.
                SQLstr = SQLstr & " format(LogInDate,'yyyymmdd')>='" & Date.ParseExact(StartWeekdayDate, "dd-MMM-yyyy", Nothing).ToString("yyyyMMdd") & "' "
                SQLstr = SQLstr & " and format(LogInDate,'yyyymmdd')<=format(Now,'yyyymmdd')"
                DsLogInDetails = common.CreateDataSet(SQLstr)
                If DsLogInDetails.Tables.Count > 0 Then
                    If DsLogInDetails.Tables(0).Rows.Count > 0 Then
                        If Not DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value Then
                            ' durInternetused is added to the stored total before rounding. In the
                            ' weekly style, minutes from the current session therefore count
                            ' against the allowance.
                            TotalInternetHourUsed = (CInt(IIf(DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value, 0, DsLogInDetails.Tables(0).Rows(0)(0))) + durInternetused) \ 60
                            InternetHoursRemaining = CInt(Common.gProfileInternetHours) * 60 - (CInt(IIf(DsLogInDetails.Tables(0).Rows(0)(0) Is DBNull.Value, 0, DsLogInDetails.Tables(0).Rows(0)(0))) + durInternetused)
                            If TotalInternetHourUsed >= CInt(Common.gProfileInternetHours) Then
                                Common.ErrorLog("", Environment.MachineName & " : EvreRen", Me.Name, "DisableInternetUser : RegistryEntryForInternetBlock(False)", "Internet Hours Used/Left : " & TotalInternetHourUsed & "/" & InternetHoursRemaining)
                                RegistryEntryForInternetBlock(False)
                            Else
                                RegistryEntryForInternetBlock(True)
                                SetBrowserPAC(False)
                                bInternetEnabled = True
                                If InternetHoursRemaining <= Common.gInitialWarningTime Then
                                    If Common.gWarningNotificationType.Trim = "Y" And Val(Common.gInternetWarningCount) = 0 Then
                                        ShowNotifyIcon("Internet Restrictions", "You have " & InternetHoursRemaining & " min(s) remaining of your internet usage time." & vbCr & "Click on the Icon to exit.")
                                        If Val(Common.gInternetWarningCount) = 0 Then Common.gInternetWarningCount = 1
                                        lngRemInternetHours = InternetHoursRemaining
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "DisableInternetUser", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    Private Sub ShowNotifyIcon(ByVal tiptitle As String, ByVal tiptext As String)
        niPCS.ShowBalloonTip(5, tiptitle, tiptext, ToolTipIcon.Warning)
    End Sub

    ''' <summary>
    ''' Turns the comma-separated From and To slot lists into clock-time strings in the shared
    ''' arrays arrFromTime and arrToTime. Entries are paired by index. Each number counts half-hours
    ''' from midnight.
    ''' </summary>
    Private Function GetUserInternetUsage(ByVal strUserName As String) As String
        Try
            Dim FromTime() As String
            Dim ToTime() As String
            Dim Startdate As String = "", Enddate As String = "", tmpdate As String = "", curdate As String = "", strTempDate As String = ""
            FromTime = common.gInternetFromTime.Split(",")
            ToTime = common.gInternetToTime.Split(",")
            Dim i As Integer, j As Integer, k As Integer
            For i = 0 To UBound(FromTime)
                ' An empty entry is read as 0. When a non-zero From equals its To, From moves back
                ' one slot. Example: 16 and 16 become 15 and 16, which gives 07:30:00 to 08:00:00
                ' instead of a zero-length window.
                If CInt(IIf(FromTime(i) Is DBNull.Value Or FromTime(i).Length = 0, 0, FromTime(i))) = CInt(IIf(ToTime(i) Is DBNull.Value Or ToTime(i).Length = 0, 0, ToTime(i))) Then
                    If CDbl(FromTime(i)) <> 0 And CDbl(ToTime(i)) <> 0 Then
                        FromTime(i) = CInt(IIf(FromTime(i) Is DBNull.Value Or FromTime(i).Length = 0, 0, FromTime(i))) - 1
                    End If
                End If
            Next
            For j = 0 To UBound(FromTime)
                ' The arrays grow one element per slot with ReDim Preserve. An earlier run with
                ' more slots would leave its extra trailing elements in place.
                ReDim Preserve arrFromTime(j)
                arrFromTime(UBound(arrFromTime)) = getFormatTime(CDbl(IIf(FromTime(j) Is DBNull.Value Or FromTime(j).Length = 0, 0, FromTime(j)) / 2), IIf(FromTime(j) Is DBNull.Value Or FromTime(j).Length = 0, 0, FromTime(j)) \ 2)
            Next
            For k = 0 To UBound(ToTime)
                ReDim Preserve arrToTime(k)
                arrToTime(UBound(arrToTime)) = getFormatTime(CDbl(IIf(ToTime(k) Is DBNull.Value Or ToTime(k).Length = 0, 0, ToTime(k)) / 2), IIf(ToTime(k) Is DBNull.Value Or ToTime(k).Length = 0, 0, ToTime(k)) \ 2)
            Next
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "GetUserInternetUsage", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Function
    ''' <summary>
    ''' dval is slot / 2 and rval is slot \ 2. Example: slot 17 gives 8.5 and 8, so the result is
    ''' "08:30:00". Slot 16 gives "08:00:00". Slots 48 and 49 give rval 24, which maps to
    ''' "23:59:59".
    ''' </summary>
    Private Function getFormatTime(ByVal dval As Double, ByVal rval As Double) As String
        Try
            ' No branch matches when dval is below rval. The function then returns Nothing.
            If dval = rval And rval <> 24 Then
                getFormatTime = PadL(rval) & ":00:00"
            ElseIf dval > rval And rval <> 24 Then
                getFormatTime = PadL(rval) & ":30:00"
            ElseIf rval = 24 Then
                getFormatTime = "23:59:59"
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "getFormatTime", ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Left-pads a one-character hour with "0" and turns a blank into "00". Longer text is returned
    ''' unchanged.
    ''' </summary>
    Private Function PadL(ByVal strT As String) As String
        If Trim(strT).Length = 1 Then
            Return "0" & strT
        ElseIf Trim(strT).Length = 0 Then
            Return "00"
        Else
            Return strT
        End If
    End Function
    ''' <summary>
    ''' Finds the Monday that starts the current week and stores it in StartWeekdayDate. It adds
    ''' today plus each earlier day down to Monday, then takes the minimum date.
    ''' </summary>
    Private Sub FillDayDataset()
        Try
            Dim Ds1 As DataSet
            Dim dr As DataRow
            Ds1 = New DataSet
            Ds1.Tables.Add("TempTable")
            Ds1.Tables(0).Columns.Add("EDate", GetType(DateTime))
            Ds1.Tables(0).Columns.Add("DayName", GetType(String))
            dr = Ds1.Tables(0).NewRow
            dr("EDate") = Now
            dr("DayName") = Now.ToString("ddd")
            Ds1.Tables(0).Rows.Add(dr)
            Dim x As Integer
            ' Example: on a Thursday, the rows are Thu, Wed, Tue and Mon. The loop stops at Mon,
            ' so the minimum is that Monday. On a Monday only today's row exists. The x <= 6 bound
            ' caps the table at seven rows.
            If Now.ToString("ddd") <> "Mon" Then
                x = 1
                Do
                    dr = Ds1.Tables(0).NewRow
                    dr("EDate") = DateAdd(DateInterval.Day, -x, Now)
                    dr("DayName") = DateAdd(DateInterval.Day, -x, Now).ToString("ddd")
                    Ds1.Tables(0).Rows.Add(dr)
                    If DateAdd(DateInterval.Day, -x, Now).ToString("ddd") = "Mon" Then
                        Exit Do
                    End If
                    x = x + 1
                Loop While (x <= 6)
            End If
            Dim startfromdate As Date
            startfromdate = Ds1.Tables(0).Compute("Min(EDate)", "")
            StartWeekdayDate = startfromdate.ToString("dd-MMM-yyyy")
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "FillDayDataset", ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Flag 4 is EWX_FORCE. With the logoff action value 0 it logs the user off without waiting for
    ''' applications to close. If the call throws, the error is logged and the application exits.
    ''' </summary>
    Private Sub AutoLogOffUser()
        Dim myLogoff As Boolean = True
        If myLogoff = True Then
            Try
                ExitWindowsEx(4, 0)
            Catch ex As Exception
                Common.ErrorLog("", Environment.MachineName, Me.Name, "AutoLogOffUser", ex.Message)
                Application.Exit()
            End Try
        End If
    End Sub

End Class
