Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class Common

    Public constr As String = ""
    Public conn As OleDbConnection
    Public cmd As OleDbCommand
    Public dr As OleDbDataAdapter

    Public connSQL As SqlConnection
    Public cmdSQL As SqlCommand
    Public drSQL As SqlDataAdapter

    Public Shared arraysize As Integer
    Public Shared IPADD As String

    Private strServerName As String = ""
    Private strUID As String = ""
    Private strPassword As String = ""
    Private strdb As String = ""

    Public Shared gUserID As String = ""
    Public Shared gUserName As String = ""
    Public Shared gUserType As String = ""
    Public Shared gProfileID As String = ""
    Public Shared gProfileComputerHours As String = ""
    Public Shared gProfileInternetHours As String = ""
    Public Shared gProfileName As String = ""
    Public Shared gEmailAddress As String = ""
    Public Shared gSMTPServer As String = ""
    Public Shared gPortNumber As String = ""
    Public Shared gEmailUserName As String = ""
    Public Shared gEmailPWD As String = ""
    Public Shared gWebFiltering As String = ""
    Public Shared gCompressEmailReports As String = ""
    Public Shared gInitialWarningTime As String = ""
    Public Shared gWarningIntervalTime As String = ""
    Public Shared gWarningNotificationType As String = ""

    Public Shared msgErrorLog As String = vbLf + "Please review details in " + _
        Application.StartupPath + "\PCSErrorLog.txt file " + vbLf + _
        " and then please forward this file to " + vbLf + _
        " support@vendor.example " + vbLf + " to help improve service!"

    Public Shared strOldServer(5) As String
    Public Shared ststus As Boolean = False

    <DllImport("Gdi32.dll", EntryPoint:="CreateRoundRectRgn")> _
    Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, _
    ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    End Function


    Public Const REG_SZ As Long = 1
    Public Const REG_DWORD As Long = 4

    Public Const HKEY_CLASSES_ROOT As Int32 = &H80000000
    Public Const HKEY_CURRENT_USER As Int32 = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
    Public Const HKEY_USERS As Int32 = &H80000003

    Public Const ERROR_NONE As Int32 = 0
    Public Const ERROR_BADDB As Int32 = 1
    Public Const ERROR_BADKEY As Int32 = 2
    Public Const ERROR_CANTOPEN As Int32 = 3
    Public Const ERROR_CANTREAD As Int32 = 4
    Public Const ERROR_CANTWRITE As Int32 = 5
    Public Const ERROR_OUTOFMEMORY As Int32 = 6
    Public Const ERROR_INVALID_PARAMETER As Int32 = 7
    Public Const ERROR_ACCESS_DENIED As Int32 = 8
    Public Const ERROR_INVALID_PARAMETERS As Int32 = 87
    Public Const ERROR_NO_MORE_ITEMS As Int32 = 259

    Public Const KEY_ALL_ACCESS As Int32 = &H3F
    Public Const REG_OPTION_NON_VOLATILE As Int32 = 0

    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Long) As Long
    Public Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As Integer, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Long, ByVal lpValueName As String, ByVal lpReserved As Long, ByRef lpType As Long, ByVal lpData As String, ByRef lpcbData As Long) As Long
    Public Declare Function RegQueryValueExLong Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Long, ByVal lpValueName As String, ByVal lpReserved As Long, ByRef lpType As Long, ByRef lpData As Long, ByRef lpcbData As Long) As Long
    Public Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Long, ByVal lpValueName As String, ByVal lpReserved As Long, ByRef lpType As Long, ByVal lpData As Long, ByRef lpcbData As Long) As Long
    Public Declare Function RegSetValueExString Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal reserved As Integer, ByVal dwType As Integer, ByVal lpValue As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal reserved As Integer, ByVal dwType As Integer, ByVal lpValue As Long, ByVal cbData As Long) As Long
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Long, ByVal lpSubKey As String) As Long
    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Long, ByVal lpValueName As String) As Long

    Public Shared Sub MakeRoundedForm(ByRef frm As Form)
        frm.BackgroundImageLayout = ImageLayout.Stretch
        frm.BackgroundImage = My.Resources.full1
        frm.Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, frm.Width - 0, frm.Height - 0, 10, 10))
    End Sub
    Public Shared Sub MakeRoundedControls(ByRef ctrl As Control, Optional ByVal bLabel As Boolean = True)
        Dim c As Object = New Object
        For Each c In ctrl.Controls
            If (c.ToString().Contains("System.Windows.Forms.TextBox")) Then
                CType(c, TextBox).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, TextBox).Width - 0, CType(c, TextBox).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.Label")) Then
                CType(c, Label).FlatStyle = FlatStyle.Standard
                CType(c, Label).BackColor = Color.Transparent
                If bLabel Then
                End If
            ElseIf (c.ToString().Contains("System.Windows.Forms.CheckBox")) Then
                CType(c, CheckBox).FlatStyle = FlatStyle.Standard
                CType(c, CheckBox).BackColor = Color.Transparent
                CType(c, CheckBox).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, CheckBox).Width - 0, CType(c, CheckBox).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.ComboBox")) Then
                CType(c, ComboBox).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, ComboBox).Width - 0, CType(c, ComboBox).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.RadioButton")) Then
                CType(c, RadioButton).BackColor = Color.Transparent
                CType(c, RadioButton).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, RadioButton).Width - 0, CType(c, RadioButton).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.DataGridView")) Then
                CType(c, DataGridView).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, DataGridView).Width - 0, CType(c, DataGridView).Height - 0, 8, 8))
                CType(c, DataGridView).ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Trebuchet MS", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            ElseIf (c.ToString().Contains("System.Windows.Forms.MonthCalendar")) Then
                CType(c, MonthCalendar).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, MonthCalendar).Width - 0, CType(c, MonthCalendar).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.TreeView")) Then
                CType(c, TreeView).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, TreeView).Width - 0, CType(c, TreeView).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.DateTimePicker")) Then
                CType(c, DateTimePicker).Region = System.Drawing.Region.FromHrgn(CreateRoundRectRgn(0, 0, CType(c, DateTimePicker).Width - 0, CType(c, DateTimePicker).Height - 0, 8, 8))
            ElseIf (c.ToString().Contains("System.Windows.Forms.GroupBox")) Then
                CType(c, GroupBox).BackColor = Color.Transparent
                Dim ctrlFrm As Control = CType(c, GroupBox)
                MakeRoundedControls(ctrlFrm, True)
            ElseIf (c.ToString().Contains("System.Windows.Forms.TabPage")) Then
                Dim ctrlFrm As Control = CType(c, TabPage)
                MakeRoundedControls(ctrlFrm, True)
            End If
        Next
    End Sub
    Public Shared Sub PaintMe(ByVal controlToPaint As Control, ByRef frm As Form)
        Dim gr As Graphics = frm.CreateGraphics()
        Dim left As Integer = controlToPaint.Left
        Dim top As Integer = controlToPaint.Top
        Dim width As Integer = controlToPaint.Width
        Dim height As Integer = controlToPaint.Height

        Dim framePen As Pen = New Pen(Color.Yellow, 5.0!)
        Dim shadowPen As Pen = New Pen(Color.Black, 7.0!)
        gr.DrawRectangle(shadowPen, left, top, width, height)
        gr.DrawRectangle(framePen, left, top, width, height)
    End Sub
    Public Sub Setconnection()
        Try
            Dim strDBPath As String = ""
            strDBPath = If(strAppPath <> "", strAppPath, Application.StartupPath) + "\Database\" + "PCS.mdb"

            If (Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE").ToString().ToUpper.Equals("X86")) Then
                constr = "Provider=Microsoft.Jet.OLEDB.4.0;"
            Else
                constr = "Provider=Microsoft.ACE.OLEDB.12.0;"
            End If

            constr = constr & _
                     "Data Source=""" & strDBPath & """;Mode=ReadWrite|Share Deny None;" & _
                     "Extended Properties="""";Persist Security Info=False;" & _
                     "Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";" & _
                     "Jet OLEDB:Database Password=""<database-password>"";Jet OLEDB:Engine Type=5;" & _
                     "Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;" & _
                     "Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";" & _
                     "Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;" & _
                     "Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;" & _
                     "Jet OLEDB:SFP=False"
            CloseConnection()
            conn = New OleDbConnection(constr)
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

        Catch ex As Exception
            ErrorLog("EvleVel", Environment.MachineName, "Common.vb", "Setconnection", ex.Message)
            MessageShow_Error("Sorry! Could not load Application due to some Database Issue. Please try again later.")
            Application.Exit()
        Finally
            GC.Collect()
        End Try
    End Sub

    Sub CloseConnection()
        If Not conn Is Nothing Then
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End If
    End Sub

    Function CreateAdapter(ByVal query As String) As OleDbDataAdapter
        Setconnection()
        Dim da As OleDbDataAdapter
        da = New OleDbDataAdapter(query, conn)
        Return da
    End Function

    Function createCommand(ByVal query As String) As OleDbCommand
        If conn.State = ConnectionState.Closed Then
            Setconnection()
        End If
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand(query, conn)
        Return cmd
    End Function

    Function CreateReader(ByVal query As String) As OleDbDataReader
        Dim rd As OleDbDataReader
        Setconnection()
        cmd = createCommand(query)
        rd = cmd.ExecuteReader()
        Return rd
    End Function

    Function CreateDataSet(ByVal query As String) As DataSet
        Dim da As OleDbDataAdapter
        Dim ds As New DataSet
        da = CreateAdapter(query)
        da.Fill(ds)
        Return ds
    End Function

    Function CreateDataTable(ByVal query As String, ByVal strTable As String) As DataTable
        Dim da As OleDbDataAdapter
        Dim dt As New DataTable(strTable)
        da = CreateAdapter(query)
        da.Fill(dt)
        Return dt
    End Function

    Function ExecuteDML(ByVal dmlquery As String) As Integer
        Dim result As Integer
        Setconnection()
        Dim bs As OleDbTransaction
        bs = conn.BeginTransaction()
        cmd = createCommand(dmlquery)
        cmd.Transaction = bs
        Try
            result = cmd.ExecuteNonQuery()
            bs.Commit()
        Catch
            bs.Rollback()
            Throw
        Finally
            bs.Dispose()
            CloseConnection()
        End Try
        Return result
    End Function

    Private Shared Function AccessDateText(ByVal value As Object) As String
        If TypeOf value Is Date Then
            Return CDate(value).ToString("MM\/dd\/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End If
        Return CStr(value)
    End Function

    Sub WriteToRegistry()
        CreateNewKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        SetKeyValue(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", "EvreRen", _
                    Application.StartupPath & "\EvreRen.exe", REG_SZ)
    End Sub

    Sub KillProcess()
        Dim myProcesses() As System.Diagnostics.Process = _
           Process.GetProcesses()
        'obtain the process handle of the application 

        Dim myProcess As System.Diagnostics.Process
        Dim ProcessFound As Boolean = False
        Dim ApplicationName As String = "EvreRen.exe"
        For Each myProcess In myProcesses
            If myProcess.ProcessName.ToLower.Equals(IO.Path.GetFileNameWithoutExtension(ApplicationName).ToLower) Then
                ProcessFound = True
            End If

            If ProcessFound Then
                myProcess.Kill()
                Exit For
            End If
        Next
    End Sub

    Public Sub KillProcess(ByVal strProcessName As String)
        Dim myProcesses() As System.Diagnostics.Process = _
           Process.GetProcesses()
        'obtain the process handle of the application 

        Dim myProcess As System.Diagnostics.Process
        Dim ProcessFound As Boolean = False
        Dim ApplicationName As String = strProcessName
        For Each myProcess In myProcesses
            If myProcess.ProcessName.ToLower.Equals(ApplicationName) Then
                ProcessFound = True
            End If

            If ProcessFound Then
                myProcess.Kill()
                Exit For
            End If
        Next
    End Sub

    Public Shared Sub ErrorLog(ByVal userMessage As String, ByVal systemName As String, _
      ByVal formName As String, ByVal functionName As String, ByVal errorDesc As String)

        Dim writer As IO.TextWriter

        'Log error to file

        Try
            If (IO.File.Exists(Application.StartupPath & "\PCSErrorLog.txt") = False) Then
                IO.File.CreateText(Application.StartupPath & "\PCSErrorLog.txt").Dispose()
            End If

            writer = New IO.StreamWriter(Application.StartupPath & "\PCSErrorLog.txt", True)
            writer.WriteLine("System Name: " & systemName)
            writer.WriteLine("Form Name: " & formName)
            writer.WriteLine("Function Name: " & functionName)
            writer.WriteLine("Error Date: " & Date.Now.ToString("dd MMM yyyy"))
            writer.WriteLine("Error Description: " & errorDesc)
            writer.WriteLine()
            writer.Close()
            writer.Dispose()
        Catch exp As Exception

        End Try

        If userMessage <> "" Then
        End If
    End Sub

    Public Sub PopulateCombo(ByVal prmDS As DataSet, ByVal prmCmb As ComboBox, ByVal prmDispalyField As String, _
                             ByVal prmValueField As String)
        Try
            prmCmb.DataSource = prmDS.Tables(0).DefaultView
            If prmValueField = "" Then
                prmCmb.DisplayMember = prmDispalyField
            Else
                prmCmb.DisplayMember = prmDispalyField
                prmCmb.ValueMember = prmValueField
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub PopulateCombo(ByVal prmDS As DataTable, ByVal prmCmb As ComboBox, ByVal prmDispalyField As String, _
                             ByVal prmValueField As String)
        Try
            prmCmb.DataSource = prmDS.DefaultView
            If prmValueField = "" Then
                prmCmb.DisplayMember = prmDispalyField
            Else
                prmCmb.DisplayMember = prmDispalyField
                prmCmb.ValueMember = prmValueField
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Shared Function getComboSelectedIndex(ByVal cmb As ComboBox, ByVal strSelectedText As String) As Integer
        Dim i As Integer = 0
        Dim intComboIndex As Integer = 0
        Try
            For i = 0 To cmb.Items.Count - 1
                If cmb.Items(i).ToString = strSelectedText Then
                    intComboIndex = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return intComboIndex
    End Function

    Public Sub ChangeGridStyle(ByRef dgv As DataGridView)
        dgv.BackgroundColor = Color.FromArgb(0, 102, 179)
        dgv.ForeColor = Color.Black
        dgv.DefaultCellStyle.BackColor = Color.White
        dgv.DefaultCellStyle.ForeColor = Color.Black
        dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        dgv.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
        dgv.AlternatingRowsDefaultCellStyle.SelectionBackColor = Color.Blue
        dgv.AlternatingRowsDefaultCellStyle.SelectionForeColor = Color.White
        dgv.RowsDefaultCellStyle.BackColor = Color.White
        dgv.RowsDefaultCellStyle.ForeColor = Color.Black
        dgv.RowsDefaultCellStyle.SelectionBackColor = Color.Blue
        dgv.RowsDefaultCellStyle.SelectionForeColor = Color.White
    End Sub



    Public Function PrepareDataTable(ByVal dt As DataTable) As DataTable
        dt.Columns.Add("UserName")
        dt.Columns.Add("Type")
        dt.Columns.Add("Status")
        Return dt
    End Function

    Public Function GetUsers(ByVal MachineName As String, ByVal GroupName As String, ByVal dt As DataTable) As DataTable

        ' Build WQL query string using with string builder

        Dim WQL As New StringBuilder("GroupComponent=")
        WQL.Append(Chr(34))
        WQL.Append("Win32_Group.Domain=")
        WQL.Append("'")
        WQL.Append(MachineName)
        WQL.Append("'")
        WQL.Append(",Name=")
        WQL.Append("'")
        WQL.Append(GroupName)
        WQL.Append("'")
        WQL.Append(Chr(34))

        ' Build query object

        Dim Query As New SelectQuery("Win32_GroupUser", WQL.ToString)

        Dim Group As ManagementObject
        Dim User As ManagementPath
        Dim dr As DataRow
        Try
            ' Execute query
            Dim MOS As New ManagementObjectSearcher(Query)

            ' Display results

            For Each Group In MOS.Get
                User = New ManagementPath(Group("PartComponent").ToString)

                If User.ClassName = "Win32_UserAccount" Then
                    Dim SplitPart() As String = User.RelativePath.Split(","c)
                    dr = dt.NewRow
                    dr("UserName") = SplitPart(1).Substring(SplitPart(1).IndexOf("=") + 1).Replace(Chr(34), " "c).Trim()
                    dr("Type") = GroupName
                    If dr("UserName").ToString = Environment.UserName.ToString Then
                        dr("Status") = "Logged On"
                    Else
                        dr("Status") = ""
                    End If
                    dt.Rows.Add(dr)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Parent Control System", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dt
    End Function
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal bSaveFlag As Boolean, Optional ByVal strUpdateWhere As String = "") As Boolean
        Dim ColList As String = ""
        Dim ColVal As String
        Dim InsertStr As String = ""
        Dim UpdateStr As String = ""
        Dim strTabName As String = dt.TableName
        Dim blnResult As Boolean = False
        Try
            If bSaveFlag = True Then
                UpdateStr = "INSERT INTO " & strTabName & " ("
            Else
                UpdateStr = "UPDATE " & strTabName & " SET "
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                ColList = ""
                ColVal = ""
                For j As Integer = 0 To dt.Columns.Count - 1
                    If Not (ColList = "") Then
                        If bSaveFlag Then
                            If Not (CType(dt.Rows(i).Item(j) & "", String) = "") Then
                                ColVal += ", '" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                            Else
                                ColVal += ", " & "Null"
                            End If
                            ColList = ColList & "," & IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName)
                        Else
                            If Not (CType(dt.Rows(i).Item(j) & "", String) = "") Then
                                ColList = ColList & "," & IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName) & " = '" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                            Else
                                ColList = ColList & "," & IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName) & " = Null"
                            End If
                        End If
                    Else
                        If bSaveFlag Then
                            If Not (CType(dt.Rows(i).Item(j) & "", String) = "") Then
                                ColVal = "'" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                            Else
                                ColVal = "Null"
                            End If
                            ColList = IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName)
                        Else
                            If Not (CType(dt.Rows(i).Item(j) & "", String) = "") Then
                                ColList = IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName) & " = '" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                            Else
                                ColList = IIf(dt.Columns(j).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(j).ColumnName & "]", dt.Columns(j).ColumnName) & " = Null"
                            End If
                        End If
                    End If
                Next j
                If bSaveFlag = True Then
                    InsertStr = UpdateStr & ColList & ") VALUES(" & ColVal & ")"
                Else
                    InsertStr = UpdateStr & ColList & " " & strUpdateWhere
                End If

                If ExecuteDML(InsertStr) = 1 Then
                    blnResult = True
                End If

            Next i
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return blnResult
    End Function
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal strDeleteWhere As String) As Boolean
        Dim ColList As String = ""
        Dim ColVal As String
        Dim InsertStr As String = ""
        Dim UpdateStr As String = ""
        Dim DeleteStr As String = ""
        Dim strTabName As String = dt.TableName
        Dim blnResult As Boolean = False

        Try
            DeleteStr = "DELETE FROM " & strTabName & " " & strDeleteWhere
            UpdateStr = "INSERT INTO " & strTabName & " ("

            For i As Integer = 0 To dt.Rows.Count - 1
                ColList = ""
                ColVal = ""
                For j As Integer = 0 To dt.Columns.Count - 1
                    If Not (ColVal = "") Then
                        ColList = ColList & "," & dt.Columns(j).ColumnName
                        'handle boolean and dates
                        If CType(dt.Rows(i).Item(j), String) = "True" Or CType(dt.Rows(i).Item(j), String) = "False" Then
                            ColVal = ColVal & ", " & dt.Rows(i).Item(j)
                        ElseIf dt.Columns(j).ColumnName.Contains("Date") Then
                            ColVal = ColVal & ", #" & AccessDateText(dt.Rows(i).Item(j)) & "#"
                        Else
                            ColVal += ", " & "'" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                        End If
                    Else
                        ColList = dt.Columns(j).ColumnName
                        'handle boolean and dates
                        If CType(dt.Rows(i).Item(j), String) = "True" Or CType(dt.Rows(i).Item(j), String) = "False" Then
                            ColVal = dt.Rows(i).Item(j)
                        ElseIf dt.Columns(j).ColumnName.Contains("Date") Then
                            ColVal = "#" & AccessDateText(dt.Rows(i).Item(j)) & "#"
                        Else
                            ColVal = "'" & CType(dt.Rows(i).Item(j), String).Replace("'", "''") & "'"
                        End If
                    End If
                Next j
                InsertStr = UpdateStr & ColList & ") VALUES(" & ColVal & ")"

                If i = 0 Then
                    If ExecuteDML(DeleteStr) = 0 Then  ''''Delete 
                        blnResult = True
                    Else
                        blnResult = False
                    End If
                End If

                If ExecuteDML(InsertStr) = 1 Then  ''''Insert
                    blnResult = True
                Else
                    blnResult = False
                End If
            Next i

        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return blnResult
    End Function

    Public Function DeleteUser() As Boolean
        Dim blnResult As Boolean = False
        Dim strSql As String = ""
        Try
            strSql = "DELETE * FROM UsrAccountMaster WHERE UsrLogInName = '" & Replace(gUserName, "'", "''") & "'"
            If ExecuteDML(strSql) = 1 Then
                DeleteAllUserRelevantData()
                blnResult = True
            Else
                blnResult = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return blnResult
    End Function

    Public Sub DeleteAllUserRelevantData()
        Dim strSql As String = ""
        Dim strUser As String = Replace(gUserName, "'", "''")
        Try
            strSql = "DELETE * FROM TrnWebFilterCategory WHERE UserID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrInternetTransactionDetail WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrLockOut WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrLogInMaster WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrProgramAccessMaster WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrProgramTransactionDetail WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrReportSchedule WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrSiteRestrictionList WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrSuspendedRestriction WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
            strSql = "DELETE * FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & strUser & "'"
            ExecuteDML(strSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub MessageShow_Error(ByVal Msg As String)
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Public Sub MessageShow_Success(ByVal Msg As String)
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub


    Public Function CheckUser(ByVal UserName As String, ByVal strType As String) As Boolean
        Dim blnResult As Boolean = False
        Dim dt As DataTable = New DataTable
        dt = PrepareDataTable(dt)
        Dim strMachineName As String = Environment.MachineName.ToString
        dt = GetUsers(strMachineName, "Administrators", dt)

        For i As Integer = 0 To dt.Rows.Count - 1
            If (dt.Rows(i).Item("UserName").ToString = UserName.ToString) And _
               (dt.Rows(i).Item("Type").ToString = strType.ToString) Then
                blnResult = True
                Exit For
            End If
        Next

        Return blnResult
    End Function

    Public Function CheckPWD(ByVal UserPWD As String) As Boolean
        Dim blnValid As Boolean = True
        Dim UserDataTable As DataTable = New DataTable("UsrAccountMaster")
        Dim strSql As String = ""
        strSql = "SELECT * FROM UsrAccountMaster WHERE UsrLogInName = ?"
        Dim da As OleDbDataAdapter = CreateAdapter(strSql)
        da.SelectCommand.Parameters.AddWithValue("@UsrLogInName", If(gUserName, ""))
        da.Fill(UserDataTable)
        ' UsrPwd holds the salted hash of Common.HashPassword.
        If UserDataTable.Rows.Count > 0 AndAlso VerifyPassword(If(UserPWD, ""), UserDataTable.Rows(0)("UsrPwd") & "") Then
            blnValid = True
        Else
            blnValid = False
        End If
        Return blnValid
    End Function
    Public Shared Sub Log(ByVal userMessage As String, ByVal IP As String)
        Dim writer As IO.TextWriter
        Dim Cnt As Integer
        Dim word As String()
        Dim i As Integer
        Try
            If (IO.File.Exists(Application.StartupPath & "\Pinging.txt") = False) Then
                IO.File.CreateText(Application.StartupPath & "\Pinging.txt").Dispose()
            End If

            writer = New IO.StreamWriter(Application.StartupPath & "\Pinging.txt", True)

            word = IP.Split(","c)
            Cnt = word.Length
            For i = 1 To Cnt - 1
                writer.WriteLine("IP ADDRESS " & i.ToString() & " : " & word(i).ToString)
            Next

            writer.WriteLine("Log Date: " & Date.Now.ToString("dd MMM yyyy HH:mm:ss"))
            writer.WriteLine()
            writer.Close()
            writer.Dispose()
        Catch exp As Exception

        End Try

        If userMessage <> "" Then
            System.Windows.Forms.MessageBox.Show(userMessage & msgErrorLog, "Ping", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Public Sub GetconnectionString()
        Try

            Dim i As Integer
            Dim j As Integer = 0
            Dim res As Boolean

            Dim dsServer As DataSet
            Dim dv As DataView
            Dim strOldServerList As String

            Dim aa As Integer
            Dim bb As String = ""

            Dim VarPing As Ping

            VarPing = New Ping()
            dsServer = New DataSet()

            IPADD = ""
            strOldServerList = ""
            i = 0

            'create the old server list
            While strOldServer(0) <> ""

                If i = 0 Then
                    strOldServerList = " where ServerURL <> '" & Replace(strOldServer(0), "'", "''") & "'"
                ElseIf i <= UBound(strOldServer) AndAlso strOldServer(i) <> "" And i <> 0 Then
                    strOldServerList = strOldServerList & " and ServerURL <> '" & Replace(strOldServer(i), "'", "''") & "'"
                Else
                    arraysize = i
                    Exit While
                End If
                i = i + 1

            End While

            If strOldServer(0) = "" Then

                dsServer = CreateDataSet("select * from MstServerList")

            Else

                dsServer = CreateDataSet("select * from MstServerList" & strOldServerList)

            End If

            dv = New DataView(dsServer.Tables(0), "", "IsPrimary DESC", DataViewRowState.CurrentRows)

            If dsServer.Tables(0).Rows.Count > 0 Then
                For Each drv As DataRowView In dv
                    Dim dr As DataRow = drv.Row

                    i = 0
                    Do

                        res = (VarPing.SendEcho(System.Net.IPAddress.Parse(CType(dr("ServerURL"), String))) = 1)

                        If res = True Then
                            IPADD = dr("ServerURL") & ""
                            strServerName = dr("SQLDataSource") & ""
                            strUID = dr("SQLUserID") & ""
                            strPassword = dr("SQLPassword") & ""
                            strdb = dr("SQLDatabaseName") & ""
                            j = 2
                            Exit Do
                        End If

                        i = i + 1

                    Loop Until i > 19

                    If j = 2 Then
                        Exit For
                    End If

                Next
            End If

            For Each dr As DataRow In dsServer.Tables(0).Rows

                aa = 0
                j = 0

                Do
                    res = (VarPing.SendEcho(System.Net.IPAddress.Parse(CType(dr("ServerURL"), String))) = 1)
                    If res = True Then

                        j = 1

                        Exit Do
                    End If
                    aa = aa + 1
                Loop Until aa > 9

                bb = bb & "," & dr("SQLDataSource").ToString & "  --  " & j.ToString
                j = 0

            Next
            Log("", bb)


        Catch exp As Exception
            ErrorLog("EvleVel", Environment.MachineName, "Common.vb", "GetconnectionString", exp.Message)
        End Try

    End Sub


    Sub CloseConnectionSQL()
        If connSQL.State = ConnectionState.Open Then
            connSQL.Close()
        End If
    End Sub

    Function CreateAdapterSQL(ByVal query As String) As SqlDataAdapter
        SetconnectionSQL()
        Dim da As SqlDataAdapter
        da = New SqlDataAdapter(query, connSQL)

        Return da
    End Function

    Function createCommandSQL(ByVal query As String) As SqlCommand
        If connSQL.State = ConnectionState.Closed Then
            SetconnectionSQL()
        End If
        Dim cmd As SqlCommand
        cmd = New SqlCommand(query, connSQL)
        Return cmd
    End Function

    Function CreateReaderSQL(ByVal query As String) As SqlDataReader
        Dim rd As SqlDataReader
        SetconnectionSQL()
        cmdSQL = createCommandSQL(query)
        rd = cmdSQL.ExecuteReader()
        Return rd
    End Function

    Function CreateDataSetSQL(ByVal query As String) As DataSet
        Dim da As SqlDataAdapter
        Dim ds As New DataSet
        da = CreateAdapterSQL(query)
        da.Fill(ds)
        Return ds
    End Function

    Function CreateDataTableSQL(ByVal query As String, ByVal strTable As String) As DataTable
        Dim da As SqlDataAdapter
        Dim dt As New DataTable(strTable)
        da = CreateAdapterSQL(query)
        da.Fill(dt)
        Return dt
    End Function

    Function ExecuteDMLSQL(ByVal dmlquery As String) As Integer
        Dim result As Integer
        SetconnectionSQL()
        Dim bs As SqlTransaction
        bs = connSQL.BeginTransaction()
        cmdSQL = createCommandSQL(dmlquery)
        cmdSQL.Transaction = bs
        result = cmdSQL.ExecuteNonQuery()
        bs.Commit()
        CloseConnectionSQL()
        Return result
    End Function

    Public Function DeleteKey(ByVal lPredefinedKey As Long, ByVal sKeyName As String)
        Dim lRetVal As Long


        lRetVal = RegDeleteKey(lPredefinedKey, sKeyName)

    End Function

    Public Function DeleteValue(ByVal lPredefinedKey As Long, ByVal sKeyName As String, ByVal sValueName As String)

        Dim lRetVal As Long

        'WE DO NOT DO ERROR CHECKING HERE
        Dim hKey As Long
        lRetVal = RegOpenKeyEx(lPredefinedKey, sKeyName, 0&, KEY_ALL_ACCESS, hKey)
        lRetVal = RegDeleteValue(hKey, sValueName)
        lRetVal = RegCloseKey(hKey)

    End Function

    Public Function SetValueEx(ByVal hKey As Long, _
                               ByVal sValueName As String, _
                               ByVal lType As Long, _
                               ByVal vValue As Object) As Long
        Dim lValue As Long
        Dim sValue As String

        Select Case lType
            Case REG_SZ
                sValue = vValue
                SetValueEx = RegSetValueExString(hKey, sValueName, 0&, lType, sValue, Len(sValue))
            Case REG_DWORD
                lValue = vValue
                SetValueEx = RegSetValueExLong(hKey, sValueName, 0&, lType, lValue, 4)
        End Select

    End Function

    Public Function QueryValueEx(ByVal lhKey As Long, ByVal szValueName As String, ByRef vValue As Object) As Long
        Dim cch As Long
        Dim lRetVal As Long
        Dim lType As Long
        Dim lValue As Long
        Dim sValue As String

        On Error GoTo QueryValueExError

        '     Determine the size and type of data to be read
        lRetVal = RegQueryValueExNULL(lhKey, szValueName, 0&, lType, 0&, cch)
        If lRetVal <> ERROR_NONE Then Error 5

        Select Case lType
            '         SZ types
            Case REG_SZ
                sValue = New String("0"c, CInt(cch))
                lRetVal = RegQueryValueExString(lhKey, szValueName, 0&, lType, sValue, cch)
                If lRetVal = ERROR_NONE Then
                    ' cch counts the terminating null character when the value was stored with one.
                    vValue = Left(sValue, CInt(cch)).TrimEnd(Chr(0))
                Else
                    vValue = Nothing
                End If
                '         DWord type
            Case REG_DWORD
                lRetVal = RegQueryValueExLong(lhKey, szValueName, 0&, lType, lValue, cch)
                If lRetVal = ERROR_NONE Then vValue = lValue
            Case Else
                '             we can not get other types of data so we will return an error
                lRetVal = -1
        End Select

QueryValueExExit:
        QueryValueEx = lRetVal
        Exit Function

QueryValueExError:
        Resume QueryValueExExit
    End Function


    'predefined registy entries, HKEY_CLASSES_ROOT, HKEY_CURRENT_USER, HKEY_LOCAL_MACHINE, HKEY_USERS
    ' the name of the subkey
    'This Function creates a key, Note that if an existing key is passed, it retains its current values
    Public Function CreateNewKey(ByVal lPredefinedKey As Long, ByVal sNewKeyName As String)

        Dim hKey As Long
        Dim lRetVal As Long

        lRetVal = RegCreateKeyEx(lPredefinedKey, sNewKeyName, 0&, "", REG_OPTION_NON_VOLATILE, KEY_ALL_ACCESS, 0&, hKey, lRetVal)
        lRetVal = RegCloseKey(hKey)
    End Function

    'predefined registy entries, HKEY_CLASSES_ROOT, HKEY_CURRENT_USER, HKEY_LOCAL_MACHINE, HKEY_USERS
    ' the name of the subkey
    ' The name of the value,
    ': setting for value, since this is a variant parameter we can pass it a string or a long	
    'This Function assigns a value to a key
    Public Function SetKeyValue(ByVal lPredefinedKey As Long, ByVal sKeyName As String, ByVal sValueName As String, ByVal vValueSetting As Object, ByVal lValueType As Long)

        Dim lRetVal As Long		'Result of the RegSetValueEx Function
        Dim hKey As Long

        'open the specified key
        lRetVal = RegOpenKeyEx(lPredefinedKey, sKeyName, 0&, KEY_ALL_ACCESS, hKey)
        'sets the value of the specified key
        lRetVal = SetValueEx(hKey, sValueName, lValueType, vValueSetting)
        lRetVal = RegCloseKey(hKey)

    End Function

    'predefined registy entries, HKEY_CLASSES_ROOT, HKEY_CURRENT_USER, HKEY_LOCAL_MACHINE, HKEY_USERS
    ' the name of the subkey
    'This Function queries a value from the registry	   		
    Public Function QueryValue(ByVal lPredefinedKey As Long, ByVal sKeyName As String, ByVal sValueName As String)

        Dim lRetVal As Long			'result of the SetValueEx Function
        Dim hKey As Long			'handle of open key
        Dim vValue As Object		'setting of queried value

        'opens the Key in order to query the value
        lRetVal = RegOpenKeyEx(lPredefinedKey, sKeyName, 0&, KEY_ALL_ACCESS, hKey)
        'gets the value of the specified key
        lRetVal = QueryValueEx(hKey, sValueName, vValue)
        QueryValue = vValue
        lRetVal = RegCloseKey(hKey)

    End Function

    'This Function returns the error as a string
    Public Function GetErrorMsg(ByVal lErrorCode As Long) As String
        Select Case lErrorCode
            Case 1009, 1015
                GetErrorMsg = "The Registry Database is corrupt!"
            Case 2, 1010
                GetErrorMsg = "Bad Key Name"
            Case 1011
                GetErrorMsg = "Can't Open Key"
            Case 4, 1012
                GetErrorMsg = "Can't Read Key"
            Case 5
                GetErrorMsg = "Access to this key is denied"
            Case 1013
                GetErrorMsg = "Can't Write Key"
            Case 8, 14
                GetErrorMsg = "Out of memory"
            Case 87
                GetErrorMsg = "Invalid Parameter"
            Case 234
                GetErrorMsg = "There is more data than the buffer has been allocated to hold."
            Case Else
                GetErrorMsg = "Undefined Error Code:  " & Str(lErrorCode)
        End Select
    End Function
    Public Function GetLocalIpAddress() As String
        Dim cLocalIpAddress As String = "?"

        Dim hostEntry As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
        For Each address As IPAddress In hostEntry.AddressList
            If address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                cLocalIpAddress = address.ToString()
            End If
        Next
        Return cLocalIpAddress
    End Function
    Public Function GetMacAddress() As String
        Dim MAC As String = ""

        For Each netI As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If netI.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Ethernet Then
                Continue For
            End If
            If netI.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then
                MAC &= netI.GetPhysicalAddress.ToString()
                Exit For
            End If
        Next

        Return MAC
    End Function


End Class
