' Turns stored hour limits and time slots into display text, fills the hour combo boxes, and
' colors the schedule grids from saved or profile data; it also styles the program tree and the
' tabs. Slots are kept as one row per day holding parallel comma lists of start and end grid
' columns. GetUserInternetUsage converts them into day-prefix,HH:mm-HH:mm entries joined by ";",
' and PrepareDisplayString expands those into day names and line breaks. Grid painting runs in a
' fixed order: every data cell red, then allowed ranges green, then the header row and column
' reset to the control color.
Imports C1.Win.C1FlexGrid.Classic
Partial Public Class frmEditUser
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Expands the compact string built by GetUserInternetUsage. Day codes become full names and
   ''' each ";" becomes a line break, so "M,08:00-09:00;T,10:00-11:00" becomes two lines, "Monday :
   ''' 08:00-09:00" and "Tuesday : 10:00-11:00". With bAllotment, a header line is placed first,
   ''' built from the hours combo text and the text of the checked per-day/per-week radio button.
   ''' bInternet picks the internet controls; otherwise the computer controls are used.
   ''' </summary>
   Public Function PrepareDisplayString(ByVal strDisplay As String, ByVal bAllotment As Boolean, Optional ByVal bInternet As Boolean = False) As String
      strDisplay = strDisplay.Replace("M,", "Monday : ")
      strDisplay = strDisplay.Replace("T,", "Tuesday : ")
      strDisplay = strDisplay.Replace("W,", "Wednesday : ")
      ' "T," is replaced before "Th," but cannot alter it, because in "Th," the T is followed by h
      ' and not by a comma.
      strDisplay = strDisplay.Replace("Th,", "Thursday : ")
      strDisplay = strDisplay.Replace("F,", "Friday : ")
      strDisplay = strDisplay.Replace("SA,", "Saturday : ")
      strDisplay = strDisplay.Replace("SU,", "Sunday : ")
      strDisplay = strDisplay.Replace(";", vbCrLf)
      If bAllotment Then
         If bInternet Then
            strDisplay = "Allotment - " & cmbInternetHours.Text & " " & IIf(rbtnInternetPerDay.Checked, rbtnInternetPerDay.Text, rbtnInternetPerWeek.Text) & vbCrLf & strDisplay
         Else
            strDisplay = "Allotment - " & cmbComputerHours.Text & " " & IIf(rbtnComputerPerDay.Checked, rbtnComputerPerDay.Text, rbtnComputerPerWeek.Text) & vbCrLf & strDisplay
         End If
      End If
      Return strDisplay
   End Function

   ''' <summary>
   ''' Time text of a schedule slot: rval whole hours, plus 30 minutes when dval (the true half-step value)
   ''' is greater than rval; 24 is the last minute of the day. (8, 8) gives "08:00", (8.5, 8) "08:30".
   ''' </summary>
   Private Function getFormatTime(ByVal dval As Double, ByVal rval As Double, Optional ByVal bShowSeconds As Boolean = True) As String
      If rval = 24 Then Return IIf(bShowSeconds, "23:59:59", "23:59")
      Return Format(rval, "00") & IIf(dval > rval, ":30", ":00") & IIf(bShowSeconds, ":00", "")
   End Function

    ''' <summary>
    ''' Gets User selected Internet usage data
    ''' </summary>
    ''' <param name="strUserName">User Name</param>
    ''' <returns>Internet Usage data</returns>
   Public Function GetUserInternetUsage(ByVal strUserName As String) As String
      Dim dtIntUsage As New DataTable("UsrComp_InternetUsageSpecMaster")
      Dim strInternet_UsageUpdateQuery As String = ""
      Dim strInternet_Usage As String = ""
      Dim strFromTime As String = ""
      Dim strToTime As String = ""
      Dim strDay As String = ""
      Dim strINetFromTime() As String
      Dim strINetToTime() As String
      'Internet Usage Start
      strInternet_UsageUpdateQuery = "SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'"
      dtIntUsage = common.CreateDataTable(strInternet_UsageUpdateQuery, dtIntUsage.TableName)
      If dtIntUsage.Rows.Count > 0 Then
         For i As Integer = 0 To dtIntUsage.Rows.Count - 1
            ' Each row is one day; index j of the from list and index j of the end list together
            ' form one range.
            strFromTime = Trim(dtIntUsage.Rows(i).Item("Internet_FromTime"))
            strINetFromTime = strFromTime.Split(",")
            strToTime = Trim(dtIntUsage.Rows(i).Item("Internet_EndTime"))
            strINetToTime = strToTime.Split(",")

            ' A row whose two lists are both the single value "0" holds no internet time and adds
            ' nothing.
            If strINetFromTime.Length = 1 And strINetToTime.Length = 1 And (strINetFromTime(0) = "0" And strINetToTime(0) = "0") Then
            Else
               'Internet Usage End
               For j As Integer = 0 To strINetFromTime.Length - 1
                  ' Every range repeats its day prefix, so two Monday ranges give "M,...;M,...".
                  strDay = GetDayPrefix(dtIntUsage.Rows(i).Item("DayName"))
                  If strInternet_Usage <> "" Then
                     strInternet_Usage = strInternet_Usage & ";" & strDay & ","
                  Else
                     strInternet_Usage = strInternet_Usage & strDay & ","
                  End If
                  ' Columns are half-hour slots numbered from 1: start column c begins at (c-1)/2
                  ' hours and end column c finishes at c/2 hours. Start "18" gives 17/2 = 8.5 and
                  ' 17\2 = 8, so "08:30"; end "20" gives 10 and 10, so "10:00"; end "48" gives
                  ' "23:59". An empty entry counts as 0, "00:00".
                  strInternet_Usage = strInternet_Usage & _
                   getFormatTime(If(strINetFromTime(j) Is DBNull.Value Or strINetFromTime(j).Length = 0, 0, strINetFromTime(j) - 1) / 2, _
                               If(strINetFromTime(j) Is DBNull.Value Or strINetFromTime(j).Length = 0, 0, strINetFromTime(j) - 1) \ 2, False) & "-" & _
                               getFormatTime(IIf(strINetToTime(j) Is DBNull.Value Or strINetToTime(j).Length = 0, 0, strINetToTime(j)) / 2, _
                               IIf(strINetToTime(j) Is DBNull.Value Or strINetToTime(j).Length = 0, 0, strINetToTime(j)) \ 2, False)
               Next
            End If
         Next
      End If
      ' When no ranges were found, a single space is returned instead of an empty string.
      If strInternet_Usage = "" Then
         Return " "
      Else
         Return strInternet_Usage
      End If
   End Function

   Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
      ' Me.Invoke runs LoadTreeViewDir on the UI thread and blocks this worker until it returns,
      ' so the tree loading itself runs on the UI thread.
      Dim del As New DelegateLoadTreeViewDir(AddressOf LoadTreeViewDir)
      Me.Invoke(del)
   End Sub
   Public Sub SetProgramListProgressBar(ByVal percent As Integer)
      ' ProgressBar throws if percent falls outside its Minimum to Maximum range.
      pbProgramList.Value = percent
   End Sub

   ''' <summary>
   ''' Walks the tree depth first, setting each node's tooltip to its text and painting the 1st,
   ''' 3rd, 5th... child under each parent white on blue. count is local to each call, so the
   ''' striping restarts at every level.
   ''' </summary>
   Private Sub FindRecursive(ByVal treeNode As TreeNode)
      Try
         Dim count As Integer
         For Each tn As TreeNode In treeNode.Nodes
            count += 1
            tn.ToolTipText = tn.Text
            If count Mod 2 = 1 Then
               tn.BackColor = Color.DodgerBlue
               tn.ForeColor = Color.White
            End If

            FindRecursive(tn)
         Next
      Catch ex As Exception
         ' Errors are logged, not shown, and the finally block forces a collection at every level
         ' of the recursion.
         Common.ErrorLog("", Environment.MachineName, Name, "FindRecursive", ex.Message)
      Finally
         GC.Collect()
      End Try
   End Sub

   ''' <summary>
   '''  Disable Selected Tab Page at frmEditUser form
   ''' </summary>
   Public Sub AdjustTabs(ByVal bTabPage2 As Boolean, ByVal bTabPage3 As Boolean, ByVal bTabPage4 As Boolean, ByVal bTabPage5 As Boolean, ByVal bTabPage6 As Boolean, ByVal bTabPage7 As Boolean)
      With tcRestrictionInternet
         ' Owner drawing is switched on before the pages are handed to TabControlEx.DisablePage
         ' with their flags.
         .DrawMode = TabDrawMode.OwnerDrawFixed
         TabControlEx.DisablePage(TabPage2, bTabPage2)
         TabControlEx.DisablePage(TabPage3, bTabPage3)
         TabControlEx.DisablePage(TabPage4, bTabPage4)
         TabControlEx.DisablePage(TabPage5, bTabPage5)
         TabControlEx.DisablePage(TabPage6, bTabPage6)
         .ResumeLayout(True)
      End With
   End Sub

   ''' <summary>
   ''' Refills cmb with hour choices for "Week" or "Day" (any other strFrequency leaves the items as
   ''' they are) and reselects the remembered value. "Computer" in the combo's name decides which
   ''' shared global, gProfileComputerHours or gProfileInternetHours, carries the choice across the
   ''' refill.
   ''' </summary>
   Private Sub PopulateHoursList(ByVal strFrequency As String, ByRef cmb As ComboBox)
      Dim strDaily_Hours As String = ""
      Dim intHours As Integer
      Dim strHour As Double
      Dim blnComputerHours As Boolean
      blnComputerHours = cmb.Name.Contains("Computer")
      If blnComputerHours Then
         ' When the combo shows nothing, the global keeps its earlier value.
         If cmb.Text = "" Then
         Else
            ' The current choice is read before the list below is cleared, because Items.Clear
            ' drops the selection. Only the number before the space is kept, so "5 Hours" becomes
            ' "5" and "168 Hours" becomes "168".
            Common.gProfileComputerHours = cmb.GetItemText(cmb.SelectedItem).Split(" ")(0)
         End If
         strDaily_Hours = Common.gProfileComputerHours
      Else
         If cmb.Text = "" Then
         Else
            Common.gProfileInternetHours = cmb.GetItemText(cmb.SelectedItem).Split(" ")(0)
         End If
         strDaily_Hours = Common.gProfileInternetHours
      End If



      'Fill Computer Time & Internet Time , Weekly Hours for Week option
      If strFrequency = "Week" Then
         cmb.Items.Clear()
         intHours = 0
         ' Week list: 0 to 6 by one, 8 to 20 by two, 25 to 50 by five, 60 to 100 by ten, then 120,
         ' 140 and 168. Each jump adds one less than the step because the loop adds 1 after every
         ' item, so 21 becomes 25 and 141 becomes 168, the hours in a week.
         Do
            If intHours > 6 And intHours < 20 Then
               intHours += 1
            ElseIf intHours > 20 And intHours < 50 Then
               intHours += 4
            ElseIf intHours > 50 And intHours < 100 Then
               intHours += 9
            ElseIf intHours > 100 And intHours < 140 Then
               intHours += 19
            ElseIf intHours = 141 Then
               intHours += 27
            End If
            cmb.Items.Add(intHours.ToString() & IIf(intHours = 1, " Hour", " Hours"))
            intHours += 1
         Loop While intHours <= 168

      ElseIf strFrequency = "Day" Then
         cmb.Items.Clear()
         strHour = 0
         ' Day list: 0 through 24 in steps of one.
         Do
            cmb.Items.Add(strHour.ToString() & IIf(strHour = 1, " Hour", " Hours"))
            strHour += 1
         Loop While strHour <= 24
      End If

      If Not strDaily_Hours = "" Then
         ' blnComputerHours is reused here to mean "value is exactly 1", which matches the
         ' singular "Hour" text the lists were built with.
         blnComputerHours = Val(strDaily_Hours) = 1
         If blnComputerHours Then
            cmb.SelectedIndex = Common.getComboSelectedIndex(cmb, strDaily_Hours & " Hour")
         Else
            cmb.SelectedIndex = Common.getComboSelectedIndex(cmb, strDaily_Hours & " Hours")
         End If
      Else
         ' With no remembered value, the largest choice is selected: "168 Hours" for a week, "24
         ' Hours" for a day.
         cmb.SelectedIndex = cmb.Items.Count - 1
      End If
   End Sub

   ''' <summary>
   ''' Paints the computer or internet schedule grid passed as sender. Saved rows for the user are
   ''' used when any exist, and only then are the radio buttons set. Otherwise the predefined rows
   ''' for ProfileID are used, in MstDayDetailID order. The grid is cleared to red and the hour
   ''' combo is set from the first row. Each data row i then paints green on grid row i+1, because
   ''' row 0 is the header.
   ''' </summary>
   Private Sub SetCellSelectionProfileBased(ByVal sender As Object)
      Dim i As Integer
      Dim strQuery As String
      Dim MyData As DataTable
      Dim k As Integer
      Dim strFromTime() As String
      Dim strFromTime1 As String = ""
      Dim strEndTime() As String
      Dim strEndTime1 As String = ""


      MyData = New DataTable("UsrComp_InternetUsageSpecMaster")
      Try
         strQuery = "SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'"
         MyData = common.CreateDataTable(strQuery, MyData.TableName)
         If MyData.Rows.Count = 0 Then
            strQuery = "SELECT * FROM MstPredefined_Comp_Internet_UsageDaySpecDetail,MstPredefinedProfile WHERE PROFILEID_FK = PROFILEID AND PROFILEID_FK = " & Val(ProfileID) & " ORDER BY MstDayDetailID"
            MyData = New DataTable("MstPredefined_Comp_Internet_UsageDaySpecDetail")
            MyData = common.CreateDataTable(strQuery, MyData.TableName)
         Else
            If DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Name.Contains("Computer") Then
               ' A style ID of 1 means per day; any other value selects per week.
               If Val(MyData.Rows(0).Item("Computer_App_StyleID_FK") & "") = 1 Then
                  rbtnComputerPerDay.Checked = True
               Else
                  rbtnComputerPerWeek.Checked = True
               End If
            Else
               If Val(MyData.Rows(0).Item("Internet_App_StyleID_FK") & "") = 1 Then
                  rbtnInternetPerDay.Checked = True
               Else
                  rbtnInternetPerWeek.Checked = True
               End If
            End If
         End If
         Dim MyFlexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
         MyFlexGrid = sender
         SetCellBackColor(sender)
         Dim oDayDetail As New C1.Win.C1FlexGrid.CellRange
         If MyData.Rows.Count > 0 Then
            If DirectCast(MyFlexGrid, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Name.Contains("Computer") Then
               If Val(MyData.Rows(0).Item("ComputerHour") & "") = 1 Then
                  cmbComputerHours.SelectedIndex = Common.getComboSelectedIndex(cmbComputerHours, MyData.Rows(0).Item("ComputerHour") & "" & " Hour")
               Else
                  cmbComputerHours.SelectedIndex = Common.getComboSelectedIndex(cmbComputerHours, MyData.Rows(0).Item("ComputerHour") & "" & " Hours")
               End If
               ChangeComputerHours()
            Else
               If Val(MyData.Rows(0).Item("InternetHour") & "") = 1 Then
                  cmbInternetHours.SelectedIndex = Common.getComboSelectedIndex(cmbInternetHours, MyData.Rows(0).Item("InternetHour") & "" & " Hour")
               Else
                  cmbInternetHours.SelectedIndex = Common.getComboSelectedIndex(cmbInternetHours, MyData.Rows(0).Item("InternetHour") & "" & " Hours")
               End If
               ChangeInternetHours()
            End If
            For i = 0 To MyData.Rows.Count - 1
               oDayDetail.r1 = i + 1
               oDayDetail.r2 = i + 1
               If DirectCast(MyFlexGrid, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Name.Contains("Computer") Then
                  If MyData.TableName = "MstPredefined_Comp_Internet_UsageDaySpecDetail" Then
                     ' For profile data the computer start column is shifted by one, whereas the
                     ' internet profile columns further down are used as stored.
                     oDayDetail.c1 = Val(MyData.Rows(i).Item("Column_Start")) + 1
                     oDayDetail.c2 = Val(MyData.Rows(i).Item("Column_End"))
                     MyFlexGrid.Select(oDayDetail)
                     SetCellBackColor(sender, Color.LawnGreen)
                  Else
                     strFromTime1 = Trim(MyData.Rows(i).Item("Computer_FromTime"))
                     ' A from list that is just "0" is turned into -1, so the start column becomes
                     ' 0. With an end of 0, this colors only the header column, which
                     ' SetFixedCellBackColor repaints at the end, so the whole day stays red.
                     If strFromTime1 = 0 Then strFromTime1 = -1
                     strFromTime = strFromTime1.Split(",")
                     strEndTime1 = Trim(MyData.Rows(i).Item("Computer_EndTime"))
                     strEndTime = strEndTime1.Split(",")
                     For k = 0 To strFromTime.Length - 1
                        oDayDetail.c1 = strFromTime(k) + 1
                        oDayDetail.c2 = strEndTime(k)
                        ' A one-cell range gets its color set directly instead of going through a
                        ' selection.
                        If oDayDetail.c1 = oDayDetail.c2 Then
                           MyFlexGrid.Cell(CellPropertySettings.flexcpBackColor, oDayDetail.r1, oDayDetail.c1) = Color.LawnGreen
                        Else
                           MyFlexGrid.Select(oDayDetail)
                           SetCellBackColor(sender, Color.LawnGreen)
                        End If
                     Next
                  End If
               Else
                  If MyData.TableName = "MstPredefined_Comp_Internet_UsageDaySpecDetail" Then
                     oDayDetail.c1 = Val(MyData.Rows(i).Item("Internet_Column_Start"))
                     oDayDetail.c2 = Val(MyData.Rows(i).Item("Internet_Column_End"))
                     MyFlexGrid.Select(oDayDetail)
                     SetCellBackColor(sender, Color.LawnGreen)
                  Else
                     strFromTime1 = Trim(MyData.Rows(i).Item("Internet_FromTime"))
                     strFromTime = strFromTime1.Split(",")
                     strEndTime1 = Trim(MyData.Rows(i).Item("Internet_EndTime"))
                     strEndTime = strEndTime1.Split(",")
                     For k = 0 To strFromTime.Length - 1
                        ' Internet columns are used as stored, matching GetUserInternetUsage: from
                        ' "17" to "18" turns columns 17 and 18 green, which is shown as
                        ' 08:00-09:00.
                        oDayDetail.c1 = strFromTime(k)
                        oDayDetail.c2 = strEndTime(k)
                        If oDayDetail.c1 = oDayDetail.c2 Then
                           MyFlexGrid.Cell(CellPropertySettings.flexcpBackColor, oDayDetail.r1, oDayDetail.c1) = Color.LawnGreen
                        Else
                           MyFlexGrid.Select(oDayDetail)
                           SetCellBackColor(sender, Color.LawnGreen)
                        End If
                     Next
                  End If
               End If
            Next
         End If
         ' This runs last so the header row and column lose any red or green painted onto them.
         SetFixedCellBackColor(sender)
         MyFlexGrid = Nothing
      Catch ex As Exception
         MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
         MyData.Dispose()
         GC.Collect()
      End Try
   End Sub

   ''' <summary>
   ''' Red is the base color for time that is not allowed. Starting both loops at 1 leaves header
   ''' row 0 and header column 0 untouched.
   ''' </summary>
   Private Sub SetCellBackColor(ByVal sender As Object)
      Try
         Dim MyFlexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
         MyFlexGrid = sender
         For j = 1 To MyFlexGrid.Cols - 1
            For i = 1 To MyFlexGrid.Rows - 1
               MyFlexGrid.Cell(CellPropertySettings.flexcpBackColor, i, j) = Color.Red
            Next
         Next
         MyFlexGrid = Nothing
      Catch ex As Exception
         MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
         GC.Collect()
      End Try
   End Sub

   ''' <summary>
   ''' Restores header row 0 and header column 0 to the system control color after the data cells
   ''' have been painted.
   ''' </summary>
   Private Sub SetFixedCellBackColor(ByVal sender As Object)
      Try
         Dim MyFlexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
         MyFlexGrid = sender
         For j = 0 To MyFlexGrid.Cols - 1
            MyFlexGrid.Cell(CellPropertySettings.flexcpBackColor, 0, j) = SystemColors.Control
         Next
         For i = 0 To MyFlexGrid.Rows - 1
            MyFlexGrid.Cell(CellPropertySettings.flexcpBackColor, i, 0) = SystemColors.Control
         Next
         MyFlexGrid = Nothing
      Catch ex As Exception
         MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
         GC.Collect()
      End Try
   End Sub

End Class
