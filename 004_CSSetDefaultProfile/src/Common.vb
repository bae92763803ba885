' Holds process-wide session settings for the signed-in user, profile, email and warnings, and
' provides data helpers for an Access database stored beside the executable under
' Database\PCS.mdb. Each OLE DB helper gets its connection through Setconnection, which closes the
' shared conn and opens a new one, and ExecuteDML closes it again once it commits. The two
' InsertUpdate overloads and DeleteUser turn DataTable rows or session fields into SQL text and
' run each statement through ExecuteDML. The remaining helpers list local group members through
' WMI, append entries to a text error log, end processes, and provide a parallel set of SQL Server
' helpers over connSQL.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO

Public Class Common
    ''' <summary>
    ''' These are Shared, so every Common instance reads and writes the same session values, and
    ''' each one starts as an empty string.
    ''' </summary>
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

    ''' <summary>
    ''' These schedule fields are not Shared, so each New Common gets its own copy, unlike the
    ''' session fields above.
    ''' </summary>
    Public gComputerAppStyleID As String = ""
    Public gInternetAppStyleID As String = ""
    Public gDayName As String = ""


    Public gComputerFromTime As String = ""
    Public gInternetFromTime As String = ""
    Public gComputerToTime As String = ""
    Public gInternetToTime As String = ""

    Public Shared gInitialWarningTime As String = ""
    Public Shared gWarningIntervalTime As String = ""
    Public Shared gWarningNotificationType As String = ""

    ''' <summary>
    ''' These are shared counters that start at zero, so every instance sees the same running
    ''' totals.
    ''' </summary>
    Public Shared gComputerWarningCount As Integer = 0
    Public Shared gInternetWarningCount As Integer = 0
    Public Shared gCloseBrowserCount As Integer = 0

    ' =======================================================
    ' Global Variable for Error Message
    ' =======================================================
    Public Shared msgErrorLog As String = vbLf & "Please review details in " & Application.StartupPath & "\PCSErrorLog.txt file " & vbLf & " and then please forward this file to " & vbLf & " help@pcsupport.example " & vbLf & " to help improve service!"

    Public constr As String = ""
    ''' <summary>
    ''' This is the one OLE DB connection that all the helpers below use. Setconnection closes it
    ''' and replaces it, so a reader taken from an earlier call stops working once any helper
    ''' reconnects.
    ''' </summary>
    Public conn As OleDbConnection
    Public cmd As OleDbCommand
    Public dr As OleDbDataAdapter
    Public Shared arraysize As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so this array has six elements, indexed 0 to 5.
    ''' </summary>
    Public Shared strOldServer(5) As String


    Public Shared IPADD As String
    Public Shared ststus As Boolean = False
    Private strServerName As String = ""
    Private strUID As String = ""
    Private strPassword As String = ""
    Private strdb As String = ""

    ''' <summary>
    ''' These are the SQL Server counterparts of conn, cmd and dr, used only by the SQL Connection
    ''' region.
    ''' </summary>
    Public connSQL As SqlConnection
    Public cmdSQL As SqlCommand
    Public drSQL As SqlDataAdapter

    Public Sub Setconnection()
        Try

            Dim DBPath As String = ""
            Dim getProcessType As String
            ' The database path is built from the executable's folder, so it does not depend on
            ' the current working directory.
            DBPath = Application.StartupPath + "\Database\PCS.mdb"
            ' The provider is picked by process bitness. X86 uses Jet 4.0 and anything else, such
            ' as AMD64, uses ACE 12.0. If the variable is absent, ToString on Nothing throws and
            ' the Catch path runs.
            getProcessType = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE").ToString.ToUpper()

            If getProcessType.Equals("X86") Then
                constr = "Provider=Microsoft.Jet.OLEDB.4.0;"
            Else
                constr = "Provider=Microsoft.ACE.OLEDB.12.0;"
            End If

            ' The path is wrapped in doubled quotes so a folder containing spaces still parses,
            ' and the Jet options after it are fixed.
            constr = constr + "Data Source=""" + DBPath + """;Mode=ReadWrite|Share Deny None;Extended Properties="""";Persist Security Info=False;Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Password=""<db-password>"";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"
            ' The previous connection is closed before conn is replaced, so it does not stay open
            ' once the field points to the new one.
            CloseConnection()
            conn = New OleDbConnection(constr)

            ' A newly constructed connection is always closed, so Open runs on every successful
            ' call.
            If conn.State = ConnectionState.Closed Then conn.Open()
        Catch ex As Exception
            ' Any failure, such as a missing file or provider, is logged, shown to the user, and
            ' followed by a request to exit the application.
            ErrorLog("IN DORMELIASetDefaultProfile", Environment.MachineName, "Common.vb", "Setconnection", ex.Message)
            MessageShow_Error("Sorry! Could not load Application due to some Database Issue. Please try again later.")
            Application.Exit()
        Finally
            ' GC.Collect runs in Finally, so it happens after both success and failure.
            GC.Collect()
        End Try
    End Sub

    Public Sub CloseConnection()
        ' This check lets CloseConnection be called before the first Setconnection without
        ' throwing.
        If (Not conn Is Nothing) Then
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End If
    End Sub

    Public Function CreateAdapter(ByVal query As String) As OleDbDataAdapter
        ' This always reconnects. The adapter is bound to the fresh conn, and Fill uses that
        ' connection, which is already open.
        Setconnection()
        Dim da As New OleDbDataAdapter(query, conn)
        Return da
    End Function

    Public Function createCommand(ByVal query As String) As OleDbCommand
        ' State is read before any reconnect, so conn must already have been created by an earlier
        ' Setconnection.
        If conn.State = ConnectionState.Closed Then
            Setconnection()
        End If
        ' This local cmd hides the field of the same name. Callers such as ExecuteDML store the
        ' result in the field themselves.
        Dim cmd As New OleDbCommand(query, conn)
        Return cmd
    End Function

    Public Function CreateReader(ByVal query As String) As OleDbDataReader
        Setconnection()
        cmd = createCommand(query)
        ' The reader stays tied to conn. Read it to the end before calling any other helper,
        ' because the next Setconnection closes that connection.
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        Return dr
    End Function

    Public Function CreateDataSet(ByVal query As String) As DataSet
        Dim ds As New DataSet

        Try
            ' Errors from connecting or filling are passed on to the caller. Nothing is logged
            ' here.
            Dim da As OleDbDataAdapter = CreateAdapter(query)
            da.Fill(ds)
        Catch ex As Exception
            Throw ex
        End Try

        Return ds
    End Function

    Public Function CreateDataTable(ByVal query As String, ByVal strTable As String) As DataTable

        Dim da As OleDbDataAdapter
        ' The table is named strTable, so a table filled here and edited can be passed to
        ' InsertUpdate, which uses dt.TableName as the target table.
        Dim dt As New DataTable(strTable)
        da = CreateAdapter(query)
        da.Fill(dt)
        Return dt
    End Function

    Public Function ExecuteDML(ByVal dmlquery As String) As Integer
        Setconnection()
        Dim i As Integer
        ' Each statement runs in its own transaction. createCommand will not reconnect here
        ' because conn has just been opened.
        Dim oleDbTxn As OleDbTransaction = conn.BeginTransaction()
        cmd = createCommand(dmlquery)
        ' OLE DB requires a command on a connection with a pending transaction to be enlisted in
        ' it, so this assignment cannot be dropped.
        cmd.Transaction = oleDbTxn
        ' If this throws, Commit and CloseConnection are skipped, and the transaction stays
        ' pending until the next Setconnection closes that connection.
        i = cmd.ExecuteNonQuery()
        oleDbTxn.Commit()
        Me.CloseConnection()
        Return i
    End Function

    Public Sub ChangeGridStyle(ByRef dgv As DataGridView)
        ' This applies a fixed scheme of a blue background with white and light-blue alternating
        ' rows. Selected cells in both row styles show white text on blue.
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
        ' These are the three columns GetUsers fills. Calling this twice on the same table throws,
        ' because column names must be unique.
        dt.Columns.Add("UserName")
        dt.Columns.Add("Type")
        dt.Columns.Add("Status")
        Return dt
    End Function

    Public Function GetUsers(ByVal MachineName As String, ByVal GroupName As String, ByVal dt As DataTable) As DataTable
        Dim user As String
        Dim users() As String
        ' This builds a WQL condition such as
        ' GroupComponent="Win32_Group.Domain='PC1',Name='Administrators'", which matches one local
        ' group on the given machine.
        Dim wherestr As New System.Text.StringBuilder("GroupComponent=")
        wherestr.Append(Chr(34))
        wherestr.Append("Win32_Group.Domain=")
        wherestr.Append("'")
        wherestr.Append(MachineName)
        wherestr.Append("'")
        wherestr.Append(",Name=")
        wherestr.Append("'")
        wherestr.Append(GroupName)
        wherestr.Append("'")
        wherestr.Append(Chr(34))
        Dim sq As New System.Management.SelectQuery("Win32_GroupUser", wherestr.ToString)
        Try
            Using searcher As New System.Management.ManagementObjectSearcher(sq)
                For Each userObj As System.Management.ManagementObject In searcher.Get


                    ' PartComponent is a WMI object path to a member. Only user accounts are kept,
                    ' so nested groups and other member types are skipped.
                    Dim path As New System.Management.ManagementPath(userObj("PartComponent").ToString)
                    If path.ClassName = "Win32_UserAccount" Then
                        user = path.RelativePath
                        ' For example, the RelativePath
                        ' Win32_UserAccount.Domain="PC1",Name="alice" splits into two parts. The
                        ' second part, Name="alice", is cut after the = sign, its quotes become
                        ' spaces, and Trim leaves alice.
                        users = user.Split(","c)
                        Dim row As DataRow
                        row = dt.NewRow()
                        row("UserName") = users(1).Substring((users(1).IndexOf("=") + 1)).Replace(Chr(34), " "c).Trim()
                        row("Type") = GroupName

                        ' This is an exact, case-sensitive match against the account running this
                        ' process, which marks that row as Logged On.
                        If row("UserName").ToString() = Environment.UserName.ToString() Then
                            row("Status") = "Logged On"
                        Else
                            row("Status") = ""
                        End If
                        dt.Rows.Add(row)
                    End If
                Next
            End Using
        Catch ex As Exception
            ' A WMI failure is shown to the user rather than thrown. Rows added before the failure
            ' stay in dt.
            MessageBox.Show(ex.Message, "Parent Control System", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The same table that was passed in is returned, filled in place.
        Return dt
    End Function



    Public Sub MessageShow_Error(ByVal Msg As String)
        ' Both message helpers use the assembly title as the dialog caption.
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub MessageShow_Success(ByVal Msg As String)
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Only the Administrators group is queried, so the result is True only when strType is exactly
    ''' "Administrators" and UserName is a member. For example, ("alice", "Users") always returns
    ''' False.
    ''' </summary>
    Public Function CheckUser(ByVal UserName As String, ByVal strType As String) As Boolean
        Dim chkValue As Boolean = False

        '======================================================
        ' Check if user is Administrator
        '======================================================
        Dim dt As New DataTable
        dt = PrepareDataTable(dt)
        Dim MachineName As String = Environment.MachineName.ToString()
        dt = GetUsers(MachineName, "Administrators", dt)

        For record As Integer = 0 To dt.Rows.Count - 1
            ' Both comparisons are case-sensitive string equality.
            If dt.Rows(record)("UserName").ToString() = UserName.ToString() And dt.Rows(record)("Type").ToString() = strType.ToString() Then
                chkValue = True
                Exit For
            End If
        Next

        Return chkValue
    End Function

    ''' <summary>
    ''' This builds one INSERT or UPDATE per row from dt.TableName and its columns and runs each
    ''' through ExecuteDML. It returns True once any row's statement affects exactly one row, and
    ''' the flag is never reset to False. With zero rows, nothing runs and it returns False.
    ''' </summary>
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal bSaveFlag As Boolean, Optional ByVal strUpdateWhere As String = "") As Boolean
        Dim bReturnFlag As Boolean = False
        Dim strNamestr As String
        Dim strValuestr As String
        Dim strSql As String = ""
        Dim strInsertPart As String = ""
        ' The table name goes into the SQL text unquoted, so it must be a valid Jet table name.
        Dim strTable As String = dt.TableName

        Try
            If bSaveFlag Then 'Insert Part
                strInsertPart = "INSERT INTO " & strTable & " ("
            Else 'Update Part
                strInsertPart = "UPDATE " & strTable & " SET "
            End If

            For r As Integer = 0 To dt.Rows.Count - 1

                strNamestr = ""
                strValuestr = ""

                For c As Integer = 0 To dt.Columns.Count - 1
                    ' An empty strNamestr marks the first column, which is written without a
                    ' leading comma.
                    If strNamestr <> "" Then

                        If bSaveFlag Then  'Insert Part
                            ' Appending "" turns DBNull into an empty string, so both empty and
                            ' null cells are written as Null.
                            If dt.Rows(r)(c) & "" <> "" Then
                                strValuestr = strValuestr & ", '" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                            Else
                                strValuestr = strValuestr & ", Null"
                            End If

                            ' A column named Password in any case is bracketed, because PASSWORD
                            ' is a reserved word in Jet SQL.
                            strNamestr = strNamestr & "," & IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName)
                        Else 'Update Part
                            If dt.Rows(r)(c) & "" <> "" Then
                                ' Every value is sent as quoted text with single quotes doubled.
                                ' For example, O'Neil becomes Name = 'O''Neil'.
                                strNamestr = strNamestr & "," & IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName) & " = '" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                            Else
                                strNamestr = strNamestr & "," & IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName) & " = Null"
                            End If
                        End If

                    Else

                        If bSaveFlag Then 'Insert Part
                            If dt.Rows(r)(c) & "" <> "" Then
                                strValuestr = "'" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                            Else
                                strValuestr = "Null"
                            End If
                            strNamestr = IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName)
                        Else 'Update Part
                            If dt.Rows(r)(c) & "" <> "" Then
                                strNamestr = IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName) & " = '" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                            Else
                                strNamestr = IIf(dt.Columns(c).ColumnName.ToUpper = "PASSWORD", "[" & dt.Columns(c).ColumnName & "]", dt.Columns(c).ColumnName) & " = Null"
                            End If

                        End If
                    End If
                Next

                If bSaveFlag Then 'Insert Part
                    ' For example, columns Name and Hours with the values O'Neil and an empty cell
                    ' give INSERT INTO T (Name,Hours) VALUES('O''Neil', Null).
                    strSql = strInsertPart & strNamestr & ") VALUES(" & strValuestr & ")"
                Else 'Update Part
                    ' strUpdateWhere is appended after one space, so it must include the WHERE
                    ' keyword itself. Every row is updated with the same condition.
                    strSql = strInsertPart & strNamestr & " " & strUpdateWhere
                End If

                If ExecuteDML(strSql) = 1 Then
                    bReturnFlag = True
                End If
            Next

        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try

        Return bReturnFlag
    End Function

    ''' <summary>
    ''' This deletes the rows matching strDeleteWhere, then inserts every row of dt. The delete runs
    ''' once, only before the first insert, so an empty table deletes nothing. The result reflects
    ''' only the last row's insert, because each row overwrites the flag.
    ''' </summary>
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal strDeleteWhere As String) As Boolean
        Dim bReturnFlag As Boolean = False
        Dim strNamestr As String
        Dim strValuestr As String
        Dim strSql As String = ""
        Dim strInsertPart As String = ""
        Dim strDeletePart As String = ""
        Dim strTable As String = dt.TableName

        Try

            'Delete part
            strDeletePart = "DELETE FROM " & strTable & " " & strDeleteWhere

            'Insert Part
            strInsertPart = "INSERT INTO " & strTable & " ("

            For r As Integer = 0 To dt.Rows.Count - 1

                strNamestr = ""
                strValuestr = ""

                For c As Integer = 0 To dt.Columns.Count - 1
                    ' A non-empty strValuestr marks a column after the first. The first value is
                    ' never empty because it always gets quotes, True/False or # marks.
                    If strValuestr <> "" Then
                        strNamestr = strNamestr & "," & dt.Columns(c).ColumnName
                        ' CStr throws on DBNull, so no cell may be null. Cells whose text is True
                        ' or False are written unquoted as Jet boolean literals.
                        If CStr(dt.Rows(r)(c)) = "True" Or CStr(dt.Rows(r)(c)) = "False" Then
                            strValuestr = strValuestr & ", " & dt.Rows(r)(c)
                        ElseIf dt.Columns(c).ColumnName.Contains("Date") Then
                            strValuestr = strValuestr & ", #" & dt.Rows(r)(c) & "#"
                        Else
                            strValuestr = strValuestr & ", '" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                        End If
                    Else
                        strNamestr = dt.Columns(c).ColumnName
                        If CStr(dt.Rows(r)(c)) = "True" Or CStr(dt.Rows(r)(c)) = "False" Then
                            strValuestr = CStr(dt.Rows(r)(c))
                        ElseIf dt.Columns(c).ColumnName.Contains("Date") Then
                            strValuestr = "#" & dt.Rows(r)(c) & "#"
                        Else
                            strValuestr = "'" & CStr(dt.Rows(r)(c)).Replace("'", "''") & "'"
                        End If
                    End If
                Next

                strSql = strInsertPart & strNamestr & ") VALUES(" & strValuestr & ")"

                If r = 0 Then
                    ' The delete and each insert commit in separate ExecuteDML transactions, so a
                    ' failing insert leaves the delete and any earlier inserts in place.
                    If ExecuteDML(strDeletePart) = 0 Then
                        bReturnFlag = True
                    Else
                        bReturnFlag = False
                    End If
                End If

                If ExecuteDML(strSql) = 1 Then
                    bReturnFlag = True
                Else
                    bReturnFlag = False
                End If
            Next

        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try

        Return bReturnFlag
    End Function

    Public Function DeleteUser() As Boolean
        Dim bReturnFlag As Boolean = False
        Dim strSql As String = ""
        Try

            ' This deletes the account row for the shared gUserName, with its quotes doubled, and
            ' returns True only when exactly one row is removed.
            strSql = "DELETE * FROM UsrAccountMaster WHERE UsrLogInName = '" & gUserName.Replace("'", "''") & "'"

            If ExecuteDML(strSql) = 1 Then
                bReturnFlag = True
            Else
                bReturnFlag = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try

        Return bReturnFlag

    End Function


    ''' <summary>
    ''' This method is Shared so it can be called without an instance, including from
    ''' Setconnection's error path. It appends a block of five labelled lines and a blank line to
    ''' PCSErrorLog.txt in the executable's folder.
    ''' </summary>
    Public Shared Sub ErrorLog(ByVal userMessage As String, ByVal systemName As String, ByVal formName As String, ByVal functionName As String, ByVal errorDesc As String)
        Try
            If Not (File.Exists(Application.StartupPath & "\PCSErrorLog.txt")) Then
                ' The file is created and closed straight away so that FileInfo and the lock check
                ' below have a file to inspect.
                File.CreateText(Application.StartupPath & "\PCSErrorLog.txt").Close()
            End If
            Dim PSCErrorLogfile As New IO.FileInfo(Application.StartupPath & "\PCSErrorLog.txt")
            ' This loop runs at most once because of Exit While. When IsFileLocked reports a lock,
            ' the entry is dropped, not retried.
            While Not IsFileLocked(PSCErrorLogfile)
                Dim errLog As IO.TextWriter = New IO.StreamWriter(Application.StartupPath & "\PCSErrorLog.txt", True)
                errLog.WriteLine("System Name: " & systemName)
                errLog.WriteLine("Form Name: " & formName)
                errLog.WriteLine("Function Name: " & functionName)
                ' The date uses a day, abbreviated month, year and 24-hour time format.
                errLog.WriteLine("Error Date: " & Date.Now.ToString("dd MMM yyyy HH:mm:ss"))
                errLog.WriteLine("Error Description: " & errorDesc)
                errLog.WriteLine()

                errLog.Close()
                errLog.Dispose()
                Exit While
            End While

        Catch ex As Exception

        End Try
    End Sub

    Public Sub KillProcess(ByVal strProcessName As String)
        Dim clsProcess() As Process = Process.GetProcesses()
        Dim strCheck As String
        Dim blnCheck As Boolean = False
        strCheck = strProcessName

        For Each p As Process In clsProcess
            ' ProcessName has no .exe extension and is lowercased here, but strProcessName is used
            ' as given, so it must be lowercase and without an extension. Only the first matching
            ' process is killed, and then the method returns.
            If p.ProcessName.ToLower.Equals(strCheck) Then
                blnCheck = True
            End If
            If blnCheck = True Then
                p.Kill()
                Exit Sub
            End If
        Next
    End Sub


#Region "SQL Connection"


    '====================
    'Close Connection
    '====================
    Public Sub CloseConnectionSQL()
        ' State is read directly, so connSQL must already exist.
        If connSQL.State = ConnectionState.Open Then
            connSQL.Close()
        End If
    End Sub

    '=============================
    ' Create Adapter For Query 
    '=============================
    Public Function CreateAdapterSQL(ByVal query As String) As SqlDataAdapter
        ' As with CreateAdapter, this reconnects on every call before binding the adapter to
        ' connSQL.
        SetconnectionSQL()
        Dim da As New SqlDataAdapter(query, connSQL)
        Return da
    End Function

    '========================
    'Create Command Object
    '========================
    Public Function createCommandSQL(ByVal query As String) As SqlCommand
        ' This reconnects only when connSQL is closed, so a command built right after
        ' SetconnectionSQL reuses that connection.
        If connSQL.State = ConnectionState.Closed Then
            SetconnectionSQL()
        End If
        Dim cmd As New SqlCommand(query, connSQL)
        Return cmd
    End Function

    '============================ 
    'Create DataReader For Query 
    '============================ 
    Public Function CreateReaderSQL(ByVal query As String) As SqlDataReader
        SetconnectionSQL()
        cmdSQL = createCommandSQL(query)
        ' The reader keeps connSQL busy, so finish reading it before running another command on
        ' the same connection.
        Dim dr As SqlDataReader = cmdSQL.ExecuteReader()
        Return dr
    End Function

    '================================
    'Create Dataset For select Query
    '================================
    Public Function CreateDataSetSQL(ByVal query As String) As DataSet
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        da = CreateAdapterSQL(query)
        ' Unlike CreateDataSet, there is no Try here, but exceptions still reach the caller
        ' unchanged.
        da.Fill(ds)
        Return ds
    End Function

    '====================================
    'Create Datatable For select Query
    '====================================
    Public Function CreateDataTableSQL(ByVal query As String, ByVal strTable As String) As DataTable
        Dim dt As New DataTable(strTable)
        Dim da As SqlDataAdapter
        da = CreateAdapterSQL(query)
        da.Fill(dt)
        Return dt
    End Function

    '======================================
    ' Execute DML Query Function (Insert)
    '======================================
    Public Function ExecuteDMLSQL(ByVal dmlquery As String) As Integer
        SetconnectionSQL()
        Dim i As Integer
        ' This follows the same pattern as ExecuteDML. SqlCommand also requires enlistment in the
        ' connection's pending local transaction, which is why the Transaction assignment below is
        ' needed.
        Dim oleDbTxn As SqlTransaction = connSQL.BeginTransaction()
        cmdSQL = createCommandSQL(dmlquery)
        cmdSQL.Transaction = oleDbTxn
        i = cmdSQL.ExecuteNonQuery()
        oleDbTxn.Commit()
        ' The connection is closed only after a successful commit. If the statement throws, it
        ' stays open with the transaction pending.
        Me.CloseConnectionSQL()
        Return i
    End Function

#End Region

End Class
