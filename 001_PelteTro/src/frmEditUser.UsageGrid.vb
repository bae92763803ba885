' Builds and drives the user editor's two weekday usage grids and turns them into stored
' schedules: one grid has 24 data columns and the other has 48, and each cell is painted LawnGreen
' or Red. PrepareFlexGrid shapes a grid, then calls SetCellBackColor and PopulateFlexGrid. Clicks
' go through AdjustFlexGridCellsOnClick, which either toggles a single cell or sets a selection
' mode that SetCellBackColor later paints over. SaveComputerAndInternetUsage reads both grids row
' by row through GetStartEndUsageTime, which depends on the shared GetComputerOnly flag being set
' first, and writes one row per weekday. The remaining methods load the predefined profile list
' and the Windows policy checklist from the database.
#Region "Imports"
Imports System.Data.SqlClient
#End Region


Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Shared across all instances of the form. SaveComputerAndInternetUsage sets it before each
    ''' pair of GetStartEndUsageTime calls: True for the 24-column grid, so start values come out
    ''' zero-based (column 1 gives 0), and False for the other grid, so start values stay as column
    ''' numbers.
    ''' </summary>
    Private Shared GetComputerOnly As Boolean

#End Region

#Region "Sub"

#Region "Predefined settings"

#Region "Mark a cell according to the cell background color"
    ''' <summary>
    ''' Paints the current grid selection with cColor. When the argument is omitted, cColor is
    ''' Color.Empty, which counts as not Red in the tests below.
    ''' </summary>
    Private Sub SetCellBackColor(ByVal sender As Object, Optional ByVal cColor As Color = Nothing)
        Try
            Dim e As New System.EventArgs
            Dim i As Integer
            Dim j As Integer
            With DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

                ' The selection is either the whole data area (rows 1 to Rows-1, columns 1 to
                ' Cols-1) or the top-left header cell, so the whole grid changes. The hours combo
                ' is moved to match, to its first entry for Red and its last entry for any other
                ' colour, and its commit handler is then run as if the user had picked that entry.
                If (.Selection.c2 = .Cols - 1 And .Selection.c1 = 1 And .Selection.r2 = .Rows - 1 And .Selection.r1 = 1) Or _
                    (.Selection.c2 = 0 And .Selection.c1 = 0 And .Selection.r2 = 0 And .Selection.r1 = 0) Then

                    ' Grids are told apart only by whether their name contains Computer; any other
                    ' grid is handled as the internet grid.
                    If .Name.Contains("Computer") Then
                        If cColor = Color.Red Then
                            cmbComputerHours.SelectedIndex = 0
                        Else
                            cmbComputerHours.SelectedIndex = cmbComputerHours.Items.Count - 1
                        End If

                        cmbComputerHours_SelectionChangeCommitted(sender, e)
                    Else
                        If cColor = Color.Red Then
                            cmbInternetHours.SelectedIndex = 0
                        Else
                            cmbInternetHours.SelectedIndex = cmbInternetHours.Items.Count - 1
                        End If

                        cmbInternetHours_SelectionChangeCommitted(sender, e)
                    End If

                End If

                ' A rectangle spanning more than one row or column is painted cell by cell,
                ' exactly as selected.
                If .Selection.c2 > .Selection.c1 Or .Selection.r2 > .Selection.r1 Then
                    For i = .Selection.r1 To .Selection.r2
                        For j = .Selection.c1 To .Selection.c2
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, j) = cColor
                        Next
                    Next
                Else
                    ' For a single cell, a cell in a data row paints that row's data columns, a
                    ' column header paints that column across all data rows, and the origin paints
                    ' every data cell. Column 0 and row 0 are never painted in this branch.
                    If .RowSel > 0 Then
                        For i = 1 To .Cols - 1
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .RowSel, i) = cColor
                        Next
                    ElseIf .RowSel = 0 And .ColSel > 0 Then
                        For i = 1 To .Rows - 1
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, .ColSel) = cColor
                        Next
                    ElseIf .RowSel = 0 And .ColSel = 0 Then
                        For i = 1 To .Rows - 1
                            For j = 1 To .Cols - 1
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, j) = cColor
                            Next
                        Next
                    End If
                End If
                ' The selection is reset to the origin and the restriction buttons are disabled,
                ' so the next click starts from a neutral state.
                .Select(0, 0, False)
                If .Name.Contains("Computer") Then
                    AdjustRestrictionButtons(False, False, False, "Computer")
                Else
                    AdjustRestrictionButtons(False, False, False, "Internet")
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            System.GC.Collect()
        End Try
    End Sub

#End Region

#Region "Save the computer and internet usage"
    ''' <summary>
    ''' Builds one DataTable row per grid row (1 to Rows-1, which is seven weekdays after
    ''' PrepareFlexGrid) and hands the table to common.InsertUpdate, scoped to the current user. The
    ''' internet grid is read with the same row index, so both grids must have the same row count.
    ''' Returns True only when InsertUpdate reports success; on any exception the result is set to
    ''' False and the exception is rethrown.
    ''' </summary>
    Private Function SaveComputerAndInternetUsage() As Boolean
        Dim dt As New DataTable("UsrComp_InternetUsageSpecMaster")
        dt.Columns.Add("UsrAccountID_FK")
        dt.Columns.Add("ProfileID_FK")
        dt.Columns.Add("ComputerHour")
        dt.Columns.Add("Computer_App_StyleID_FK")
        dt.Columns.Add("InternetHour")
        dt.Columns.Add("Internet_App_StyleID_FK")
        dt.Columns.Add("CreatedDate")
        dt.Columns.Add("UpdatedDate")
        dt.Columns.Add("DayName")
        dt.Columns.Add("Computer_FromTime")
        dt.Columns.Add("Computer_EndTime")
        dt.Columns.Add("Internet_FromTime")
        dt.Columns.Add("Internet_EndTime")
        Try
            Dim dr As DataRow = Nothing
            With c1flexClassicRestrictionComputer
                For i As Integer = 1 To .Rows - 1
                    dr = dt.NewRow
                    dr("UsrAccountID_FK") = Common.gUserName
                    dr("ProfileID_FK") = ProfileID
                    dr("ComputerHour") = Common.gProfileComputerHours
                    ' Style IDs are stored as text: 1 when the per-day option is checked, 2
                    ' otherwise.
                    dr("Computer_App_StyleID_FK") = IIf(rbtnComputerPerDay.Checked, "1", "2")
                    dr("InternetHour") = Common.gProfileInternetHours
                    dr("Internet_App_StyleID_FK") = IIf(rbtnInternetPerDay.Checked, "1", "2")
                    ' Both dates are written as dd-MMM-yyyy text; the month abbreviation follows
                    ' the current culture.
                    dr("CreatedDate") = Now.ToString("dd-MMM-yyyy")
                    dr("UpdatedDate") = Now.ToString("dd-MMM-yyyy")
                    dr("DayName") = GetWeekdayName(i)
                    intStartCol = 1
                    ' GetComputerOnly must be set before calling GetStartEndUsageTime; it changes
                    ' only the start values.
                    GetComputerOnly = True
                    dr("Computer_FromTime") = GetStartEndUsageTime(c1flexClassicRestrictionComputer, i, True)
                    dr("Computer_EndTime") = GetStartEndUsageTime(c1flexClassicRestrictionComputer, i, False)
                    intStartCol = 1
                    GetComputerOnly = False
                    dr("Internet_FromTime") = GetStartEndUsageTime(c1flexClassicRestrictionInternetUsage, i, True)
                    dr("Internet_EndTime") = GetStartEndUsageTime(c1flexClassicRestrictionInternetUsage, i, False)
                    dt.Rows.Add(dr)
                Next
            End With

            ' Single quotes in the user name are doubled so the name can sit inside the quoted
            ' WHERE literal.
            If common.InsertUpdate(dt, " WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'") Then SaveComputerAndInternetUsage = True
        Catch ex As Exception
            SaveComputerAndInternetUsage = False
            Throw ex
        Finally
            System.GC.Collect()
        End Try
    End Function
#End Region

#Region "Get the selected From and To times"
    ''' <summary>
    ''' Returns a comma-separated list for one grid row: with bStart, the first column of each
    ''' LawnGreen run, otherwise the last column of each run. The first pass gathers candidate
    ''' numbers into strCheck; the second pass keeps the first candidate and each one more than 1
    ''' above its predecessor. If nothing is found, strCheck keeps its seed of 0 and the result is
    ''' 0.
    ''' </summary>
    Private Function GetStartEndUsageTime(ByVal sender As Object, ByVal iRow As Integer, ByVal bStart As Boolean) As String
        Dim strStartTimes() As String
        Dim strCheck As String = "0"
        Dim bcheck As Boolean = False
        Dim strStartTime As String = ""
        Dim strEndTime As String = ""
        With DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
            For i As Integer = 1 To .Cols - 1
                If bStart Then
                    ' Every green column becomes a start candidate; with GetComputerOnly True it
                    ' is stored as the column number minus 1.
                    If CType(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, iRow, i), Color) = Color.LawnGreen Then
                        If bcheck Then
                            If GetComputerOnly Then
                                strCheck = strCheck & "," & (i - 1).ToString
                            Else
                                strCheck = strCheck & "," & i.ToString
                            End If
                        Else
                            If GetComputerOnly Then
                                strCheck = (i - 1).ToString
                            Else
                                strCheck = i.ToString
                            End If
                            bcheck = True
                        End If
                    End If
                Else
                    ' A run ends at a Red cell whose left neighbour is LawnGreen, and the
                    ' neighbour's column is recorded. A cell of any other colour, such as an
                    ' unpainted one, never closes a run. When i is 1 the neighbour read is column
                    ' 0, but the i-1 >= 1 test then rejects it.
                    If CType(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, iRow, i), Color) = Color.Red And CType(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, iRow, i - 1), Color) = Color.LawnGreen And i - 1 >= 1 Then
                        If bcheck Then
                            strCheck = strCheck & "," & (i - 1).ToString
                        Else
                            strCheck = (i - 1).ToString
                            bcheck = True
                        End If
                    ElseIf i = .Cols - 1 And CType(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, iRow, i), Color) = Color.LawnGreen Then
                        If strCheck = "0" Then
                            strCheck = i.ToString
                        Else
                            strCheck = strCheck & "," & i.ToString
                        End If
                    End If
                End If
            Next
            ' Example on the 24-column grid with GetComputerOnly True, columns 3, 4, 5 and 9 green
            ' and columns 6 and 10 red: the start candidates are 2,3,4,8 and the gap filter keeps
            ' 2,8. The end candidates are 5,9, which are already more than 1 apart, so the end
            ' result is 5,9.
            strStartTimes = strCheck.Split(",")
            For i As Integer = 0 To strStartTimes.Length - 1
                If bStart Then
                    If i > 0 Then
                        ' Each candidate is compared with the previous candidate, not with the
                        ' last one kept, so a run of consecutive columns yields only its first
                        ' value.
                        If Val(strStartTimes(i)) - Val(strStartTimes(i - 1)) > 1 Then
                            strStartTime = IIf(strStartTime = "", strStartTimes(i), strStartTime & "," & strStartTimes(i))
                        End If
                    Else
                        strStartTime = IIf(strStartTime = "", strStartTimes(i), strStartTime & "," & strStartTimes(i))
                    End If

                Else
                    If i > 0 Then
                        If Val(strStartTimes(i)) - Val(strStartTimes(i - 1)) > 1 Then
                            strEndTime = IIf(strEndTime = "", strStartTimes(i), strEndTime & "," & strStartTimes(i))
                        End If
                    Else
                        strEndTime = IIf(strEndTime = "", strStartTimes(i), strEndTime & "," & strStartTimes(i))
                    End If

                End If
            Next
            If bStart Then
                GetStartEndUsageTime = strStartTime
            Else
                GetStartEndUsageTime = strEndTime
            End If
        End With
    End Function
#End Region

#Region "Populate the flex grid"
    ''' <summary>
    ''' Writes weekday labels into column 0 of rows 1 to Rows-1: plain day names for Week, day names
    ''' plus the profile's hour allowance for Day, and nothing for any other value. It then resets
    ''' the selection to the origin and turns selection off.
    ''' </summary>
    Private Sub PopulateFlexGrid(ByVal sender As Object, ByVal strFrequency As String)
        With DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
            For i As Integer = 1 To .Rows - 1
                .ColWidth(0) = 140
                If strFrequency = "Week" Then
                    .TextMatrix(i, 0) = GetWeekdayName(i)
                ElseIf strFrequency = "Day" Then
                    If .Name.Contains("Computer") Then
                        .TextMatrix(i, 0) = GetWeekdayName(i) + " - " & Common.gProfileComputerHours & " Hours"
                    Else
                        .TextMatrix(i, 0) = GetWeekdayName(i) + " - " & Common.gProfileInternetHours & " Hours"
                    End If
                End If

            Next
            .Select(0, 0, False)
            .AllowSelection = False
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        End With
    End Sub
#End Region

#Region "Get the weekday name based on its number"
    ''' <summary>
    ''' Maps 1 to 7 onto Monday to Sunday, matching grid rows 1 to 7; any other number returns an
    ''' empty string.
    ''' </summary>
    Private Function GetWeekdayName(ByVal intDayNumber As Integer)
        Dim strWeekDayName As String = ""
        Select Case intDayNumber
            Case 1
                strWeekDayName = "Monday"

            Case 2
                strWeekDayName = "Tuesday"

            Case 3
                strWeekDayName = "Wednesday"

            Case 4
                strWeekDayName = "Thursday"

            Case 5
                strWeekDayName = "Friday"

            Case 6
                strWeekDayName = "Saturday"

            Case 7
                strWeekDayName = "Sunday"

        End Select
        GetWeekdayName = strWeekDayName
    End Function
#End Region

#Region "Adjust selection rule while clicking on the flex grid cells"
    ''' <summary>
    ''' A dragged rectangle enables the restriction buttons so SetCellBackColor can act on it. A
    ''' single click disables them and either toggles a data cell or switches the selection mode so
    ''' the next selection covers the clicked header's row, its column, or the free area.
    ''' </summary>
    Private Sub AdjustFlexGridCellsOnClick(ByVal sender As Object, ByVal strType As String)
        Try
            With DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                .AllowSelection = True
                .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree

                If .Selection.c2 > .Selection.c1 Or .Selection.r2 > .Selection.r1 Then
                    AdjustRestrictionButtons(True, True, True, strType)
                Else
                    AdjustRestrictionButtons(False, False, False, strType)
                    If .RowSel > 0 And .ColSel > 0 Then
                        .AllowSelection = True
                        .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
                        ' Toggle rule: LawnGreen becomes Red, and any other colour, whether Red or
                        ' unpainted, becomes LawnGreen.
                        If CType(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .RowSel, .ColSel), Color) = Color.LawnGreen Then
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .RowSel, .ColSel) = Color.Red
                        Else
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .RowSel, .ColSel) = Color.LawnGreen
                        End If
                    ElseIf .ColSel = 0 And .RowSel > 0 Then
                        .AllowSelection = True
                        .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
                    ElseIf .ColSel > 0 And .RowSel = 0 Then
                        .AllowSelection = True
                        .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByColumn
                    ElseIf .ColSel = 0 And .RowSel = 0 Then
                        .AllowSelection = True
                        .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
                    End If
                End If
            End With
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub
#End Region

#Region "Flexgrid"
    ''' <summary>
    ''' Resets a grid to 8 rows (a header plus seven weekdays). A grid whose name contains Computer
    ''' gets 25 columns at width 16, any other gets 49 columns at width 8, so both span 384 in data
    ''' width. SetCellBackColor is then called with no colour, which moves the hours combo to its
    ''' last entry if the selection is the whole grid or the origin, and the row labels are written
    ''' last.
    ''' </summary>
    Private Sub PrepareFlexGrid(ByVal sender As Object)
        Try
            With DirectCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                .Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearEverywhere)
                .Rows = 8
                Dim intColWidth As Integer
                If .Name.Contains("Computer") Then
                    .Cols = 25
                    intColWidth = 16
                Else
                    .Cols = 49
                    intColWidth = 8
                End If
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
                .AllowSelection = False
                .Styles.Normal.WordWrap = True
                .Styles.Alternate.Clear(C1.Win.C1FlexGrid.StyleElementFlags.Font)
                .FontBold = False
                .FontName = "VERDANA"
                .FontSize = 8
                For i As Integer = 1 To .Cols - 1
                    .ColWidth(i) = intColWidth
                    .ColAlignment(i) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                Next
                Dim strString As String = ""

                For i As Integer = 1 To .Cols - 1

                    ' All data columns are typed as String.
                    .ColDataType(i) = strString.GetType()
                    .TextMatrix(0, i) = ""
                    .CellFontSize = 8
                    .CellFontBold = True
                Next

                For i As Integer = 1 To .Rows - 1

                    .CellFontSize = 8
                    .CellFontBold = True
                Next

                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            End With
            SetCellBackColor(sender)
            PopulateFlexGrid(sender, "Day")
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            System.GC.Collect()
        End Try

    End Sub
#End Region

#Region "Get the current datarow"
    ''' <summary>
    ''' Returns the index of the first row whose first-column text equals ProfileID. An empty table
    ''' or no match returns 0, the same result as a match on the first row.
    ''' </summary>
    Private Function getDataTableSelectedRowIndex(ByRef dt As DataTable) As Integer
        Dim intRow As Integer
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                If dt.Rows(i).Item(0).ToString = ProfileID Then
                    intRow = i
                    Exit For
                End If
            Next
        End If
        Return intRow
    End Function
#End Region

#Region "Populate datagrid content"
    ''' <summary>
    ''' Loads the predefined profiles and binds them to dgvRestrictionLevel, with the ProfileID
    ''' column hidden and sorting turned off, then selects the current profile through
    ''' AssignProfileLevel.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Try
            dtRestrictionLevel = PrepareDataTableRestrictionLevel(dtRestrictionLevel)

            With dgvRestrictionLevel
                .DataSource = dtRestrictionLevel
                .Columns(1).HeaderText = "User Profile"
                .Columns(0).Width = 50
                .Columns(0).Visible = False
                .Columns(1).Width = 150
                .Columns(2).Width = 350
                .Rows(0).Selected = False
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            AssignProfileLevel()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            System.GC.Collect()
        End Try
    End Sub

#End Region

#Region "Assign profile level"
    ''' <summary>
    ''' Selects the row whose first cell matches ProfileID, counting the rows before it, then calls
    ''' the grid's CellClick handler for that row. For example, a match on the third row gives row
    ''' index 2. With no match the count equals the row count: a count of 7 is clamped to row 6,
    ''' while a count above 7 passes Nothing as the event arguments.
    ''' </summary>
    Private Sub AssignProfileLevel()
        Dim iCurrentRow As Integer = 0
        For Each row As DataGridViewRow In dgvRestrictionLevel.Rows
            Dim userInfo As String = row.Cells(0).Value
            If userInfo = ProfileID Then
                row.Selected = True
                Exit For
            Else
                row.Selected = False
                iCurrentRow = iCurrentRow + 1
            End If
        Next
        ' AdjustEditUserContent runs before the simulated click.
        AdjustEditUserContent()
        Dim ev As DataGridViewCellEventArgs = Nothing
        If iCurrentRow = 7 Then
            ev = New DataGridViewCellEventArgs(0, iCurrentRow - 1)
        ElseIf iCurrentRow < 7 Then
            ev = New DataGridViewCellEventArgs(0, iCurrentRow)
        End If
        dgvRestrictionLevel_CellClick(dgvRestrictionLevel, ev)

    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Replaces dt with all predefined profiles ordered by ProfileID, reusing dt's table name, so
    ''' dt must not be Nothing. Because dt is ByRef, the caller's variable is replaced too. Columns
    ''' 3 to 6 (the two hour values and the two style IDs) are given the Hidden column mapping but
    ''' remain in the table.
    ''' </summary>
    Public Function PrepareDataTableRestrictionLevel(ByRef dt As DataTable) As DataTable
        Dim strQuery As String
        Try

            strQuery = "Select ProfileID, ProfileCategory as Category, ProfileDescription as [Description],ComputerHour,InternetHour,Computer_App_StyleID_FK,Internet_App_StyleID_FK FROM MstPredefinedProfile ORDER BY ProfileID"
            dt = common.CreateDataTable(strQuery, dt.TableName)

            With dt
                .Columns(3).ColumnMapping = MappingType.Hidden
                .Columns(4).ColumnMapping = MappingType.Hidden
                .Columns(5).ColumnMapping = MappingType.Hidden
                .Columns(6).ColumnMapping = MappingType.Hidden
            End With

        Catch ex As Exception
            Throw ex
        End Try

        Return dt
    End Function

#End Region

#Region "PopulateWindowsConfigCheckListBox"
    ''' <summary>
    ''' Appends one checklist item per policy row, checked according to
    ''' GetUserWindowsPolicyRestrictions for its PolicyID. The list is not cleared first, so each
    ''' call adds another full set, and errors are reported through common.MessageShow_Error.
    ''' </summary>
    Private Sub PopulateWindowsConfigCheckListBox()
        Dim strSelectQuery As String = ""
        strSelectQuery = "SELECT * FROM MstWindowsConfigPolicy"
        Dim dt As New DataTable("MstWindowsConfigPolicy")
        Try
            dt = common.CreateDataTable(strSelectQuery, dt.TableName)
            For i As Integer = 0 To dt.Rows.Count - 1
                chklstWindowsPolicy.Items.Add(CStr(dt.Rows(i).Item("PolicyName")), GetUserWindowsPolicyRestrictions(dt.Rows(i).Item("PolicyID")))
            Next
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub
#End Region

#End Region

#End Region

End Class
