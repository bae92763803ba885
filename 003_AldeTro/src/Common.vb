' Holds process-wide session settings in shared fields and wraps an Access database reached over
' OLE DB. Each query helper first calls Setconnection, which closes any connection held in conn
' and opens a new one, so adapters, readers and commands all run on that one shared instance
' connection. ExecuteDML runs a single statement inside its own transaction and closes the
' connection afterwards. The two InsertUpdate overloads and DeleteUser build SQL text from a
' DataTable or from the shared user name and send each statement through ExecuteDML. Failures are
' appended to a text log next to the executable by the shared ErrorLog method.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Caching
Imports System.Drawing
Imports System.IO
Imports System.Security.Principal
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Media
Imports System.Data.OleDb
Imports System.Threading.Thread
Public Class Common
    ''' <summary>
    ''' Shared fields hold one value per process, visible to every instance; all are Strings that
    ''' start empty, so callers convert them as needed, and DeleteUser reads gUserName.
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
    Public Shared gInitialWarningTime As String = ""
    Public Shared gWarningIntervalTime As String = ""
    Public Shared gWarningNotificationType As String = ""

    ''' <summary>
    ''' Per-instance connection state: conn is replaced on every Setconnection call, so a reader
    ''' returned earlier by CreateReader stops working once another helper on the same instance
    ''' runs.
    ''' </summary>
    Public constr As String = ""
    Public conn As OleDbConnection
    Public cmd As OleDbCommand
    Public dr As OleDbDataAdapter

    ''' <summary>
    ''' Built once when the class is first used; it points to the same PCSErrorLog.txt path that
    ''' ErrorLog writes to.
    ''' </summary>
    Public Shared msgErrorLog As String = ControlChars.Lf & "Please review details in " & Application.StartupPath + "\PCSErrorLog.txt file " & ControlChars.Lf & " and then please forward this file to " & ControlChars.Lf & " help@support.example " & ControlChars.Lf & " to help improve service!"


    Public Sub Setconnection()
        Try
            Dim mdbpath As String = ""
            mdbpath = Application.StartupPath + "\Database\PCS.mdb"
            ' "X86" selects the Jet 4.0 provider; any other architecture value selects ACE 12.0.
            ' If the variable is missing, GetEnvironmentVariable returns Nothing and ToString
            ' throws, which lands in the Catch below.
            If (Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE").ToString().ToUpper().Equals("X86")) Then
                constr = "Provider=Microsoft.Jet.OLEDB.4.0;"
            Else
                constr = "Provider=Microsoft.ACE.OLEDB.12.0;"
            End If
            ' The data source path is wrapped in doubled quotes so a startup folder containing
            ' spaces still parses.
            constr += "Data Source=""" + mdbpath + """;Mode=ReadWrite|Share Deny None;" + _
                     "Extended Properties="""";Persist Security Info=False;" + _
                     "Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";" + _
                     "Jet OLEDB:Database Password=""<database-password>"";Jet OLEDB:Engine Type=5;" + _
                     "Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;" + _
                     "Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";" + _
                     "Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;" + _
                     "Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"
            ' The old connection is closed before conn is replaced, so no open handle is left
            ' behind.
            CloseConnection()
            conn = New OleDbConnection(constr)
            If conn.State = ConnectionState.Closed Then conn.Open()
        Catch ex As Exception
            ErrorLog("AldeTro", Environment.MachineName, "Common.vb", "Setconnection", ex.Message)
            MessageShow_Error("Sorry! Could not load Application due to some Database Issue. Please try again later.")
            Application.Exit()
        Finally
            ' Runs after every call, whether it succeeded or failed.
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when conn is Nothing or already closed, so it can be called repeatedly.
    ''' </summary>
    Public Sub CloseConnection()

        'Connection Close function
        If Not (conn Is Nothing) Then
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always opens a fresh connection; Fill leaves an already open connection open, so conn stays
    ''' open after CreateDataSet or CreateDataTable.
    ''' </summary>
    Public Function CreateAdapter(ByVal query As String) As OleDbDataAdapter
        Setconnection()

        Dim da As New OleDbDataAdapter(query, conn)
        Return da
    End Function

    ''' <summary>
    ''' Reconnects only when conn is closed; conn must already exist from an earlier Setconnection,
    ''' otherwise reading conn.State throws.
    ''' </summary>
    Public Function createCommand(ByVal query As String) As OleDbCommand
        If conn.State = ConnectionState.Closed Then Setconnection()
        Dim cmd As New OleDbCommand(query, conn)
        Return cmd
    End Function

    ''' <summary>
    ''' The command is kept in the cmd field and the reader stays valid only until the next
    ''' Setconnection on this instance closes conn.
    ''' </summary>
    Public Function CreateReader(ByVal query As String) As OleDbDataReader

        Setconnection()

        cmd = createCommand(query)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        Return dr
    End Function

    Public Function CreateDataSet(ByVal query As String) As DataSet

        Dim ds As New DataSet()
        Dim da As OleDbDataAdapter
        da = CreateAdapter(query)
        da.Fill(ds)
        Return ds
    End Function

    ''' <summary>
    ''' The table name matters: InsertUpdate uses dt.TableName as the target table in the SQL it
    ''' builds.
    ''' </summary>
    Public Function CreateDataTable(ByVal query As String, ByVal strTable As String) As DataTable

        Dim dt As New DataTable(strTable)
        Try
            Dim da As OleDbDataAdapter
            da = CreateAdapter(query)
            da.Fill(dt)
        Catch ex As Exception
            Throw ex
        End Try
        Return dt
    End Function

    'Execute insert/update/delete and other DML queries into database
    Public Function ExecuteDML(ByVal dmlquery As String) As Integer

        'Create all commands using this variable cmd
        Dim iResult As Integer
        ' The fresh connection is needed because the previous ExecuteDML closed it in its Finally
        ' block.
        Setconnection()
        ' Each statement runs in its own transaction and is committed at once, so separate calls
        ' cannot be rolled back together. If ExecuteNonQuery throws, the transaction is rolled
        ' back and the connection is closed.
        Dim dmlTransaction As OleDbTransaction = conn.BeginTransaction()
        ' conn is open here, so createCommand does not reconnect; if it did, the transaction would
        ' belong to a closed connection.
        cmd = createCommand(dmlquery)


        ' OLE DB rejects a command run on a connection with a pending transaction unless the
        ' command is enlisted in it.
        cmd.Transaction = dmlTransaction

        Try
            iResult = cmd.ExecuteNonQuery()
            dmlTransaction.Commit()
        Catch
            dmlTransaction.Rollback()
            Throw
        Finally
            dmlTransaction.Dispose()
            CloseConnection()
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' Blue frame, white and light-blue alternating rows, and blue selection with white text,
    ''' applied to the grid passed in.
    ''' </summary>
    Public Sub ChangeGridStyle(ByRef dgv As DataGridView)

        dgv.BackgroundColor = Color.FromArgb(0, 102, 179)
        dgv.ForeColor = Color.Black
        dgv.DefaultCellStyle.BackColor = System.Drawing.Color.White
        dgv.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        dgv.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
        dgv.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
        dgv.AlternatingRowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Blue
        dgv.AlternatingRowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        dgv.RowsDefaultCellStyle.BackColor = System.Drawing.Color.White
        dgv.RowsDefaultCellStyle.ForeColor = System.Drawing.Color.Black
        dgv.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Blue
        dgv.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Adds three untyped columns to the given table and returns that same instance; calling it
    ''' twice on one table throws because the column names already exist.
    ''' </summary>
    Public Function PrepareDataTable(ByVal dt As DataTable) As DataTable
        dt.Columns.Add("UserName")
        dt.Columns.Add("Type")
        dt.Columns.Add("Status")
        Return dt
    End Function

    ''' <summary>
    ''' The dialog caption comes from the assembly title.
    ''' </summary>
    Public Sub MessageShow_Error(ByVal Msg As String)
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub MessageShow_Success(ByVal Msg As String)
        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Builds and runs one statement per row: an INSERT when bSaveFlag is True, otherwise an UPDATE
    ''' whose SET list is followed verbatim by strUpdateWhere, the same clause for every row. A
    ''' column named Password in any case is bracketed, single quotes are doubled, and empty or
    ''' DBNull cells become Null. Example: a row with Name "O'Neil" and Password empty yields INSERT
    ''' INTO T (Name,[Password]) VALUES('O''Neil', Null).
    ''' </summary>
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal bSaveFlag As Boolean, Optional ByVal strUpdateWhere As String = "") As Boolean
        'bSaveFlag True = Save , False = Update 
        Dim bResult As Boolean = False
        Dim strTemp1 As String
        Dim strTemp2 As String
        Dim strExecute As String = ""
        Dim strInsert As String = ""
        Dim strUpdate As String = ""
        Dim strTableName As String = dt.TableName
        Try
            If bSaveFlag Then
                strInsert = "INSERT INTO " & strTableName & " ("
            Else
                strUpdate = "UPDATE " & strTableName & " SET "
            End If

            For i1 As Integer = 0 To dt.Rows.Count - 1
                strTemp1 = ""
                strTemp2 = ""

                'First Loop for COUMN
                For i2 As Integer = 0 To dt.Columns.Count - 1
                    ' An empty strTemp1 marks the first column, which is written without a leading
                    ' comma.
                    If strTemp1 <> "" Then
                        If bSaveFlag Then
                            ' Concatenating with "" turns DBNull into an empty string, so null and
                            ' empty cells both take the Null branch.
                            If dt.Rows(i1).Item(i2) & "" <> "" Then
                                strTemp2 = strTemp2 & ", '" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                            Else
                                strTemp2 = strTemp2 & ", Null"
                            End If

                            strTemp1 = strTemp1 & "," & IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName)
                        Else
                            If dt.Rows(i1).Item(i2) & "" <> "" Then
                                strTemp1 = strTemp1 & "," & IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName) & " = '" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                            Else
                                strTemp1 = strTemp1 & "," & IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName) & " = Null"
                            End If
                        End If
                    Else
                        'If First
                        If bSaveFlag Then
                            If dt.Rows(i1).Item(i2) & "" <> "" Then
                                strTemp2 = "'" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                            Else
                                strTemp2 = "Null"
                            End If
                            strTemp1 = IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName)

                        Else
                            If dt.Rows(i1).Item(i2) & "" <> "" Then
                                strTemp1 = IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName) & " = '" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                            Else
                                strTemp1 = IIf((dt.Columns(i2).ColumnName.ToUpper = "PASSWORD"), "[" + dt.Columns(i2).ColumnName + "]", dt.Columns(i2).ColumnName) & " = Null"

                            End If
                        End If
                    End If

                Next

                If bSaveFlag Then
                    strExecute = strInsert & strTemp1 & ") VALUES(" & strTemp2 & ")"
                Else
                    strExecute = strUpdate & strTemp1 & " " & strUpdateWhere
                End If
                ' bResult turns True once any row affects exactly one record and is never reset,
                ' so a later failing row still returns True unless it throws.
                If ExecuteDML(strExecute) = 1 Then
                    bResult = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Replaces rows: the DELETE using strDeleteWhere runs once before the first insert, then every
    ''' row is inserted. Cells must not be DBNull, because CStr on DBNull throws. "True"/"False"
    ''' values go in unquoted, columns whose name contains "Date" (case-sensitive) go between #
    ''' signs, and all others are quoted with single quotes doubled.
    ''' </summary>
    Public Function InsertUpdate(ByVal dt As DataTable, ByVal strDeleteWhere As String) As Boolean
        Dim bResult As Boolean = False
        Dim strTemp1 As String
        Dim strTemp2 As String
        Dim strExecute As String = ""
        Dim strInsert As String = ""
        Dim strDelete As String = ""
        Dim strTableName As String = dt.TableName
        Try

            strDelete = "DELETE FROM " & strTableName & " " & strDeleteWhere
            strInsert = "INSERT INTO " & strTableName & " ("
            For i1 As Integer = 0 To dt.Rows.Count - 1
                strTemp1 = ""
                strTemp2 = ""
                For i2 As Integer = 0 To dt.Columns.Count - 1
                    ' Here the first column is detected by an empty strTemp2 rather than strTemp1.
                    If strTemp2 <> "" Then
                        strTemp1 = strTemp1 & "," & dt.Columns(i2).ColumnName
                        If CStr(dt.Rows(i1).Item(i2)) = "True" Or CStr(dt.Rows(i1).Item(i2)) = "False" Then
                            strTemp2 = strTemp2 & ", " & dt.Rows(i1).Item(i2)
                        ElseIf dt.Columns(i2).ColumnName.Contains("Date") Then
                            strTemp2 = strTemp2 & ", #" & AccessDateText(dt.Rows(i1).Item(i2)) & "#"
                        Else
                            strTemp2 = strTemp2 & ", '" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                        End If
                    Else
                        strTemp1 = dt.Columns(i2).ColumnName
                        If CStr(dt.Rows(i1).Item(i2)) = "True" Or CStr(dt.Rows(i1).Item(i2)) = "False" Then
                            strTemp2 = dt.Rows(i1).Item(i2)
                        ElseIf dt.Columns(i2).ColumnName.Contains("Date") Then
                            strTemp2 = "#" & AccessDateText(dt.Rows(i1).Item(i2)) & "#"
                        Else
                            strTemp2 = "'" & CStr(dt.Rows(i1).Item(i2)).Replace("'", "''") & "'"
                        End If
                    End If
                Next
                strExecute = strInsert & strTemp1 & ") VALUES(" & strTemp2 & ")"
                ' The delete runs only for the first row, so an empty table deletes nothing; it
                ' commits in its own transaction, so the old rows stay deleted even if a later
                ' insert fails.
                If i1 = 0 Then
                    ' This result is always overwritten by the insert result just below, so the
                    ' return value reflects only the last row's insert: three rows where the
                    ' second affects 0 and the third affects 1 return True, and an empty table
                    ' returns False.
                    If ExecuteDML(strDelete) = 0 Then
                        bResult = True
                    Else
                        bResult = False
                    End If
                End If
                If ExecuteDML(strExecute) = 1 Then
                    bResult = True
                Else
                    bResult = False
                End If
            Next
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Date values are written month first with a literal slash under the invariant culture, so day
    ''' 5 of month 3 at 14:07:09 becomes 03/05/yyyy 14:07:09 whatever the machine's culture; any
    ''' other value passes through CStr unchanged and must already be text that Access accepts
    ''' between # signs.
    ''' </summary>
    Private Shared Function AccessDateText(ByVal value As Object) As String
        If TypeOf value Is Date Then
            Return CDate(value).ToString("MM\/dd\/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End If
        Return CStr(value)
    End Function
    ''' <summary>
    ''' Deletes the account rows whose login name equals the shared gUserName (Nothing is treated as
    ''' empty); it returns True only when exactly one row was deleted, and zero or several rows
    ''' return False even though the delete is already committed.
    ''' </summary>
    Public Function DeleteUser() As Boolean
        Dim bResult As Boolean = False
        Dim strDisableNFCScanner As String = ""
        Try

            strDisableNFCScanner = "DELETE * FROM UsrAccountMaster WHERE UsrLogInName = '" & (gUserName & "").Replace("'", "''") & "'"
            If ExecuteDML(strDisableNFCScanner) = 1 Then
                bResult = True
            Else
                bResult = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Shared so that Setconnection can call it without an instance. Each call creates the log file
    ''' if needed and appends a five-line block followed by a blank line; the date uses the current
    ''' culture's month abbreviation. Any exception while writing is swallowed, so logging never
    ''' throws to the caller.
    ''' </summary>
    Public Shared Sub ErrorLog(ByVal userMessage As String, ByVal systemName As String, ByVal formName As String, ByVal functionName As String, ByVal errorDesc As String)
        Try
            'If it doesn't exist, create the file
            If (Not (File.Exists(Application.StartupPath + "\PCSErrorLog.txt"))) Then
                File.CreateText(Application.StartupPath + "\PCSErrorLog.txt").Close()
            End If

            Dim objWriter As TextWriter
            objWriter = New StreamWriter(Application.StartupPath + "\PCSErrorLog.txt", True)
            objWriter.WriteLine("System Name: " + systemName)
            objWriter.WriteLine("Form Name: " + formName)
            objWriter.WriteLine("Function Name: " + functionName)
            objWriter.WriteLine("Error Date: " + DateTime.Now.ToString("dd MMM yyyy HH:mm:ss"))
            objWriter.WriteLine("Error Description: " + errorDesc)
            objWriter.WriteLine()
            objWriter.Close()
            objWriter.Dispose()
        Catch ex As Exception
        End Try

        If (userMessage <> "") Then
        End If
    End Sub

End Class
