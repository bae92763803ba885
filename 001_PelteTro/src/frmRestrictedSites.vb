' Lets the user edit their list of restricted websites in a grid, saves it to the database, then
' writes it into that user's Windows proxy settings. On load, the user's rows go into dtWebSites,
' lose their wrapper characters and are bound to the grid. Add and Remove change only that
' in-memory table: autoID supplies temporary keys, and a grid click stores the chosen row's key in
' UsrSiteListID. OK calls InsertToDB, which rewrites the user's rows and enables the backup and
' restore privileges through Load_hv. It then fetches bypass keywords and loads the user's
' NTUSER.DAT hive under HKEY_USERS, sets the proxy values and unloads the hive; Cancel discards
' every edit.
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.ComponentModel
Public Class frmRestrictedSites

    ''' <summary>
    ''' Holds the raw query result from PopulateWebsiteDataTable; only its first table is copied
    ''' out.
    ''' </summary>
    Dim dsWebSites As New DataSet
    ''' <summary>
    ''' Filled by Populate_bypasslist and read by RegistryEntryForInternet, so the first must run
    ''' before the second.
    ''' </summary>
    Dim dsBypass As New DataSet
    Dim bRegistryHive As Boolean = False
    ''' <summary>
    ''' Working copy edited by Add and Remove and written back by InsertToDB; the database is
    ''' untouched until OK is pressed.
    ''' </summary>
    Dim dtWebSites As New DataTable("UsrSiteRestrictionList")
    Dim dtWebSitesOrg As New DataTable
    ''' <summary>
    ''' Key of the grid row last clicked, kept as text so it can be joined into a DataTable.Select
    ''' filter; empty means no row is selected.
    ''' </summary>
    Dim UsrSiteListID As String
    ''' <summary>
    ''' Next temporary key for added rows, kept above every loaded key so Select in Remove finds
    ''' exactly one row.
    ''' </summary>
    Dim autoID As Integer
    Dim UsrSite As String
    Dim objCommon As New Common
    ''' <summary>
    ''' True when construction starts, so the designer setup and painting hooks run once and the
    ''' flag is then cleared.
    ''' </summary>
    Dim bPaint As Boolean = True

    ''' <summary>
    ''' Win32 calls used to enable the backup and restore privileges and to mount and unmount a user
    ''' hive.
    ''' </summary>
    Private Declare Function GetCurrentProcess Lib "kernel32" () As IntPtr
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Integer
    Private Declare Function OpenProcessToken Lib "advapi32" ( _
        ByVal ProcessHandle As IntPtr, _
        ByVal DesiredAccess As UInt32, _
        ByRef TokenHandle As IntPtr) As Integer

    Private Declare Function LookupPrivilegeValue Lib "advapi32" ( _
            ByVal lpSystemName As String, _
            ByVal lpName As String, _
            ByRef lpLuid As LUID) As Integer

    Private Declare Function AdjustTokenPrivileges Lib "advapi32" ( _
                ByVal TokenHandle As IntPtr, _
                ByVal DisableAllPrivileges As Integer, _
                ByRef NewState As TOKEN_PRIVILEGES, _
                ByVal BufferLength As Integer, _
                ByRef PreviousState As TOKEN_PRIVILEGES, _
                ByRef ReturnLength As Integer) As Integer

    ''' <summary>
    ''' Returns a Win32 error code, where 0 means success, rather than setting a last-error value.
    ''' </summary>
    Private Declare Function RegLoadKey Lib "advapi32" ( _
            ByVal hKey As UInt32, _
            ByVal lpSubKey As String, _
            ByVal lpFile As String) As Integer

    Private Declare Function RegUnLoadKey Lib "advapi32" ( _
            ByVal hKey As UInt32, _
            ByVal lpSubKey As String) As Integer

    ''' <summary>
    ''' Access rights requested on the process token so privileges can be both queried and adjusted.
    ''' </summary>
    Private Const TOKEN_ADJUST_PRIVLEGES As UInt32 = &H20
    Private Const TOKEN_QUERY As UInt32 = &H8
    Private Const SE_PRIVILEGE_ENABLED As UInt32 = &H2
    ''' <summary>
    ''' Predefined HKEY_USERS handle value, passed as the parent key when loading and unloading a
    ''' hive.
    ''' </summary>
    Private Const HKEY_USERS As UInt32 = &H80000003UI
    Private Const SE_RESTORE_NAME As String = "SeRestorePrivilege"
    Private Const SE_BACKUP_NAME As String = "SeBackupPrivilege"

    ''' <summary>
    ''' Username that names the hive mount point under HKEY_USERS; Load_hv and InsertToDB both set
    ''' it from Common.GUserName.
    ''' </summary>
    Private strKeyName As String
    Private MyToken As IntPtr
    Private TP1 As TOKEN_PRIVILEGES
    Private TP2 As TOKEN_PRIVILEGES
    Private hBlob As IntPtr

    ''' <summary>
    ''' Lays out a 64-bit locally unique identifier as a low and a high 32-bit part, in the order
    ''' the native structure uses.
    ''' </summary>
    Private Structure LUID
        Private lowPart As UInt32
        Private highPart As Integer
    End Structure

    Private Structure LUID_AND_ATTRIBUTES
        Dim luid As LUID
        Dim attributes As UInt32

    End Structure

    ''' <summary>
    ''' Holds exactly one inline privilege entry, so PrivilegeCount must stay 1 for the marshalled
    ''' layout to match.
    ''' </summary>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As UInt32
        Public Privileges As LUID_AND_ATTRIBUTES

        ''' <summary>
        ''' Marshalled size of 4 + 8 + 4 = 16 bytes, passed to AdjustTokenPrivileges as the buffer
        ''' length.
        ''' </summary>
        Public Function Size() As Integer
            Return Marshal.SizeOf(Me)
        End Function
    End Structure

    ''' <summary>
    ''' Rounds the form and its controls and hooks the shared grid painting handlers onto
    ''' dgvWebSites.
    ''' </summary>
    Public Sub New()
        If bPaint Then
            ' This call is required by the designer.
            InitializeComponent()
            Common.MakeRoundedForm(Me)
            Common.MakeRoundedControls(Me, True)
            AddHandler dgvWebSites.RowPostPaint, AddressOf Common.dgv_RowPostPaint
            AddHandler dgvWebSites.CellPainting, AddressOf Common.dgv_CellPainting
            bPaint = False
        End If
    End Sub

    ''' <summary>
    ''' Tints the address box light blue while it has focus and restores white when focus leaves.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddAddress.Enter
        CType(sender, TextBox).BackColor = Color.LightBlue
    End Sub
    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddAddress.Leave
        CType(sender, TextBox).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Builds the three-step usage text shown by the theme header's help tooltip.
    ''' </summary>
    Private Sub PrepareHelpToolTip()
        Dim toolTipBody As String = ""
        toolTipBody = "1. Enter Websites in the format mentioned & click ""Add Address""."
        toolTipBody &= vbCrLf & "2. Select websites in the List and click on ""Remove Selected"" to remove it from list."
        toolTipBody &= vbCrLf & "3. Check the ""Disable Restricted List"" to avoid the Restricted Website List."

        With EntryTheme1
            .ToolTipText = toolTipBody
            .ToolTipTitle = "Restricted Sites Guide"
        End With
    End Sub

    Private Sub frmRestrictedSites_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.txtAddAddress.Focus()
    End Sub

    ''' <summary>
    ''' Add starts disabled until txtAddAddress_KeyUp sees text.
    ''' </summary>
    Private Sub frmRestrictedSites_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnAddAddress.Enabled = False

        Me.txtAddAddress.Select()

        PrepareHelpToolTip()

        With EntryTheme1
            ' Place close button in it's proper place.
            .pbxClose.Location = New Point(360, 0)
            .pbxMinimize.Location = New Point(318, 0)
            .pbxShowHelp.Location = New Point(CInt(.pbxClose.Location.X + .pbxClose.Width / 2), (.pbxMinimize.Height + .pbxShowHelp.Height))
            .reg_close = True
        End With

        ' The table must be filled before it is bound, because PopulateWebSite rebinds dtWebSites.
        PopulateWebsiteDataTable()
        PopulateWebSite(dtWebSites)
        PopulateWebSite(dtWebSites)
    End Sub

    ''' <summary>
    ''' Closes without saving, so edits held in dtWebSites are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub

    Private Sub EntryTheme1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntryTheme1.Load

    End Sub

    ''' <summary>
    ''' Strips the stored wrappers, so "*.example.*" shows as "example", then rebinds the grid; it
    ''' also runs after every add or remove.
    ''' </summary>
    Private Sub PopulateWebSite(ByVal dt As DataTable)
        Try
            For intRows As Integer = 0 To dtWebSites.Rows.Count - 1
                dtWebSites.Rows(intRows)("Web Sites") = dtWebSites.Rows(intRows)("Web Sites").ToString().Replace("*", "").Replace(".", "")
            Next

            With dgvWebSites
                .DataSource = dtWebSites
                ' Column 1 is read as the site name and column 2 as the key in
                ' dgvWebSites_CellClick, so only column 1 stays visible.
                .Columns(0).Visible = False
                .Columns(2).Visible = False
                .Columns(3).Visible = False
                .Columns(1).Width = 310
                If dtWebSites.Rows.Count > 0 Then .Rows(0).Selected = False
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Rebinding clears the selection, so a later Remove needs a fresh click.
                Me.UsrSiteListID = ""
            End With
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "PopulateWebSite", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the current user's untrusted entries and works out the next free temporary key.
    ''' </summary>
    Private Sub PopulateWebsiteDataTable()
        Try
            ' Get Data for website list.
            dsWebSites = objCommon.CreateDataSet("Select SiteName as [Web Sites],UsrSiteListID,'E' as Flag from UsrSiteRestrictionList where UsrAccountID_FK='" & Common.GUserName.Replace("'", "''") & "' and IsTrusted=No")
            dtWebSites = dsWebSites.Tables(0).Copy()
            dtWebSitesOrg = dtWebSites.Copy()
            ' Compute returns DBNull on an empty table, so autoID becomes 1; with keys 3 and 7 it
            ' becomes 8.
            autoID = IIf(IsDBNull(dtWebSites.Compute("Max(UsrSiteListID)", "")) = True, 0, dtWebSites.Compute("Max(UsrSiteListID)", ""))
            autoID += 1
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "PopulateWebsiteDataTable", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reduces the typed address to one label and appends it as a new row flagged "N".
    ''' </summary>
    Private Sub btnAddAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAddress.Click
        Try
            If Me.txtAddAddress.Text.Trim = "" Then
                objCommon.MessageShow_Error("Blank Address is prohibited.")
                Me.txtAddAddress.Focus()
                Exit Sub
            End If

            Dim nrow As DataRow
            nrow = dtWebSites.NewRow()
            'Remove unrequired text that user accidentally adds.
            Dim website As String() = Trim(Me.txtAddAddress.Text.ToLower).Replace("www", "").Replace("http://", "").Replace("https://", "").Replace("ftp://", "").Trim.ToString.Split(".")

            Dim strTopDomain As String = "a,bitnet,ac,ad,ae,,af,ag,ai,al,am,an,ao,aq,,ar,as,at,au,aw,az,ba,bb,bd,be,bf,bg,bh,bi,bj,bm,bn,bo,br,bs,bt,bv,bw,by,bz,ca,cc,cf,cg,ch,ci,ck,cl,cm,cn,co,com,cr,cs,cu,cv,cx,cy,cz,de,dj,dk,dm,do,dz,ec,edu,ee,eg,eh,er,es,et,"
            strTopDomain &= "fi,fj,fk,fm,fo,fr,fx,ga,gb,gd,ge,gf,gh,gi,gl,gm,gn,gov,gp,gq,gr,gs,gt,gu,gw,gy,hk,hm,hn,hr,ht,hu,id,ie,il,in,io,iq,ir,is,it,jm,jo,jp,ke,kg,kh,ki,km,kn,kp,kr,kw,ky,kz,la,lb,lc,li,lk,lr,ls,lt,lu,lv,"
            strTopDomain &= "ma,mc,md,mg,mh,mil,mk,ml,mm,mn,mo,mp,mq,mr,ms,mt,mu,mv,mw,mx,my,mz,na,nc,ne,net,nf,ng,ni,nl,no,np,nr,nt,nu,nz,om,org,pa,pe,pf,pg,ph,pk,pl,pm,pn,pr,pt,pw,py,qa,re,ro,ru,rw,"
            strTopDomain &= "sa,sb,sc,sd,se,sg,sh,si,sj,sk,sl,sm,sn,so,sr,st,su,sv,sy,sz,tc,td,tf,tg,th,tj,tk,tm,tn,to,tp,tr,tt,tv,tw,tz,ua,ug,uk,um,us,uy,uz,va,vc,ve,vg,vi,vn,vu,wf,ws,ye,yt,yu,za,zm,zr,zw,"
            If website(0) <> "" And Not strTopDomain.Contains(website(0) + ",") Then
                nrow("Web Sites") = website(0)
            Else
                nrow("Web Sites") = website(1)
            End If

            ' The key is a temporary one that InsertToDB does not write; the database assigns its
            ' own.
            nrow("UsrSiteListID") = autoID
            nrow("Flag") = "N"
            dtWebSites.Rows.Add(nrow)
            autoID += 1
            PopulateWebSite(dtWebSites)
            Me.txtAddAddress.Text = ""
            Me.txtAddAddress.Focus()
            Me.btnAddAddress.Enabled = False
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "btnAddAddress_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the row whose key was stored by the last grid click, or asks the user to pick one.
    ''' </summary>
    Private Sub btnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelected.Click
        Try
            If UsrSiteListID <> "" Then
                ' The key is joined unquoted, so the filter compares it as a number, for example
                ' "UsrSiteListID=8".
                Dim row As DataRow() = dtWebSites.Select("UsrSiteListID=" + UsrSiteListID)
                dtWebSites.Rows.Remove(row(0))
                PopulateWebSite(dtWebSites)
            Else
                objCommon.MessageShow_Error("Please Select an Item in Grid before Removing.")
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "btnRemoveSelected_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records the clicked row's key and site; if a cell value is missing, the exception clears the
    ''' key so Remove prompts instead.
    ''' </summary>
    Private Sub dgvWebSites_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWebSites.CellClick
        Try
            Dim selectedRow As Integer = dgvWebSites.CurrentRow.Index
            UsrSiteListID = Trim(dgvWebSites.Item(2, selectedRow).Value.ToString())
            UsrSite = Trim(dgvWebSites.Item(1, selectedRow).Value.ToString())
        Catch ex As Exception
            UsrSiteListID = ""
            Common.ErrorLog("", Environment.MachineName, Me.Name, "dgvWebSites_CellClick", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' A failed save shows the error and keeps the form open; only a successful InsertToDB closes
    ''' it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            InsertToDB(dtWebSites)
        Catch ex As Exception
            objCommon.MessageShow_Error("The website list could not be saved. " & ex.Message)
            Exit Sub
        End Try
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces every untrusted row of the user with the grid contents, then applies the list to
    ''' the user's registry hive. Database errors are logged and rethrown so btnOK_Click can report
    ''' them.
    ''' </summary>
    Private Sub InsertToDB(ByVal dt As DataTable)
        Try
            ' Deleting first makes the table mirror the grid exactly, including removed rows.
            Dim strSQL As String = "Delete from UsrSiteRestrictionList where UsrAccountID_FK='" & Common.GUserName.Replace("'", "''") & "' and IsTrusted=No"
            objCommon.ExecuteDML(strSQL)

            ' Insert Data here
            Dim strPath As String
            Dim disableRestriction = "No"

            If Me.chkDisableRestricted.Checked = True Then
                disableRestriction = "Yes"
            Else
                disableRestriction = "No"
            End If

            ' Every row gets the same DisableRestriction value, taken from the checkbox.
            For rowcount As Integer = 0 To dt.Rows.Count - 1
                ' Names are wrapped back as "*.name.*", the form that PopulateWebSite strips on
                ' load; Yes and No go in as unquoted boolean literals.
                strSQL = "Insert into UsrSiteRestrictionList(UsrAccountID_FK,SiteName,IsTrusted,DisableRestriction)values('" & _
                            Common.GUserName.Replace("'", "''") & "','*." & dt.Rows(rowcount)("Web Sites").ToString().Replace("'", "''") & ".*'" & ",No," & disableRestriction.Trim & ")"
                objCommon.ExecuteDML(strSQL)
            Next

            ' Runs after the inserts, so the bypass query below already sees the new rows.
            Load_hv()
            strKeyName = Common.GUserName.ToString()
            strPath = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
            Populate_bypasslist(strKeyName)
            ' For user "kid" on drive C:, the hive file is "C:\Documents and
            ' Settings\kid\NTUSER.DAT", mounted as HKEY_USERS\kid.
            RegistryEntryForInternet(strPath, (Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName.ToString() + "\NTUSER.DAT"), strKeyName.ToString())

        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "InsertToDB", ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Calls RemoveFromHostFile once for each site in the table.
    ''' </summary>
    Private Sub RemoveFromHostFile_All(ByVal dt As DataTable)
        'Remove Websites from host file:
        For rowcount As Integer = 0 To dt.Rows.Count - 1
            RemoveFromHostFile(Trim(CStr(dt.Rows(rowcount)("Web Sites"))))
        Next
    End Sub

    ''' <summary>
    ''' Calls WriteToHostFile once for each site in the table.
    ''' </summary>
    Private Sub WriteToHostFile_All(ByVal dt As DataTable)
        'Write websites to host file
        For rowcount As Integer = 0 To dt.Rows.Count - 1
            WriteToHostFile(Trim(CStr(dt.Rows(rowcount)("Web Sites"))))
        Next
    End Sub

    ''' <summary>
    ''' Appends one loopback entry for the site to the system hosts file; errors are shown to the
    ''' user rather than rethrown.
    ''' </summary>
    Private Sub WriteToHostFile(ByVal strSite As String)
        Try
            Dim strHostFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts"
            Dim strWrite As String
            Dim oStreamWriter As New StreamWriter(strHostFile, True)
            ' The line break is written first, so the entry starts on its own line even if the
            ' file lacks a final newline.
            strWrite = vbCrLf & "127.0.0.1 " & strSite
            oStreamWriter.Write(strWrite)
            oStreamWriter.Close()
        Catch ex As Exception
            objCommon.MessageShow_Success(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub RemoveFromHostFile(ByVal strSite As String)
        Try
            Dim strHostFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts"
            Dim oStreamReader As New StreamReader(strHostFile, True)
            Dim strRead As String = ""
            Dim strReadLine As String = ""
            While Not oStreamReader.EndOfStream
                strReadLine = oStreamReader.ReadLine()
                If strReadLine <> "127.0.0.1 " & strSite Then
                    strRead &= strReadLine & vbCrLf
                End If
            End While
            oStreamReader.Close()

            ' The reader is closed first, because the file is reopened here for overwrite.
            Dim oStreamWriter As New StreamWriter(strHostFile)
            oStreamWriter.Write(strRead)
            oStreamWriter.Close()
        Catch ex As Exception
            objCommon.MessageShow_Success(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Fetches bypass keywords not equal to any of the user's active restricted site names.
    ''' </summary>
    Private Sub Populate_bypasslist(ByRef strUserName As String)
        Try
            ' Site names are stored wrapped as "*.name.*", so only keywords written in that exact
            ' form are excluded.
            Dim strSQL As String = "Select bypass_Keywords from UsrBypass_list where bypass_Keywords Not In " & _
            "(SELECT SiteName from UsrSiteRestrictionList where " & _
            "UsrAccountID_FK='" + strUserName.Replace("'", "''") + "' and IsTrusted=No " & _
                "and DisableRestriction<>Yes)"
            dsBypass = objCommon.CreateDataSet(strSQL)

        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "Populate_bypasslist", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Changes nothing unless at least one bypass keyword exists. Errors are logged and not
    ''' rethrown, so a registry failure still lets btnOK_Click close the form.
    ''' </summary>
    Public Sub RegistryEntryForInternet(ByVal path As String, ByVal ip_path As String, ByVal strKeyName As String)
        ' The override list is every bypass keyword followed by each grid site; keyword
        ' "localhost" and site "example" give "localhost;*.example.*;".
        If dsBypass.Tables(0).Rows.Count > 0 Then
            Try
                Dim strProxyOverride As String = ""

                For intRowCount As Integer = 0 To dsBypass.Tables(0).Rows.Count - 1
                    strProxyOverride &= dsBypass.Tables(0).Rows(intRowCount)("bypass_Keywords").ToString & ";"
                Next

                For intRowCount As Integer = 0 To dtWebSites.Rows.Count - 1
                    strProxyOverride &= "*." & dtWebSites.Rows(intRowCount)("Web Sites").ToString & ".*;"
                Next

                If strProxyOverride.Trim <> "" Then
                    ' Mounts the hive before any key is opened; if this throws, the Finally below
                    ' is skipped and the outer Catch logs it.
                    load_reg(ip_path, strKeyName)
                    Dim localKey As RegistryKey = Registry.Users
                    Dim Key As RegistryKey = Nothing
                    Try
                    ' The key path is relative to HKEY_USERS and begins with the mount name, so it
                    ' resolves only while the hive is loaded.
                    Key = localKey.OpenSubKey(path, True)
                    If Key Is Nothing Then
                        Key = localKey.CreateSubKey(path)
                    Else
                        Key.Close()
                        Key = localKey.OpenSubKey(path, True)
                    End If

                    Key.SetValue("ProxyEnable", 1, RegistryValueKind.DWord)
                    ' Writing an empty value first makes sure it exists, so DeleteValue with
                    ' throwOnMissing True cannot throw.
                    Key.SetValue("User Agent", "", RegistryValueKind.String)
                    Key.DeleteValue("User Agent", True)
                    ' Sends ftp and http traffic to a proxy on port 8080 of the local machine.
                    Key.SetValue("ProxyServer", "ftp=127.0.0.1:8080;http=127.0.0.1:8080", RegistryValueKind.String)
                    Key.SetValue("ProxyOverride", strProxyOverride, RegistryValueKind.String)
                    Finally
                    If Key IsNot Nothing Then Key.Close()
                    localKey.Close()
                    ' Runs after both keys are closed, because the hive cannot be unloaded while
                    ' handles into it remain open.
                    unload_reg(strKeyName, True)
                    End Try
                End If
            Catch ex As Exception
                Common.ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForInternetBlock", ex.Message)
            End Try
        End If
    End Sub

#Region "Load Registry and unload"
    ''' <summary>
    ''' Enables the restore and backup privileges on the process token, which RegLoadKey and
    ''' RegUnLoadKey require. A failed step throws Win32Exception, and the token handle is always
    ''' closed.
    ''' </summary>
    Private Sub Load_hv()
        strKeyName = Common.GUserName
        ' With False, only hBlob is cleared and nothing is unloaded.
        unload_reg(strKeyName, False)
        Dim BackupLuid As LUID
        Dim hProcess As IntPtr = GetCurrentProcess()
        Dim PreviousState As TOKEN_PRIVILEGES
        Dim RestoreLuid As LUID
        Dim RetLen As Integer
        Dim ErrorNumber As Integer

        ' A zero return means failure; Win32Exception then picks up the last Win32 error.
        ErrorNumber = OpenProcessToken(hProcess, _
                      TOKEN_QUERY Or TOKEN_ADJUST_PRIVLEGES, _
                      MyToken)
        If ErrorNumber = 0 Then Throw New System.ComponentModel.Win32Exception()
        Try

        ' An empty system name looks the privilege up on the local machine.
        ErrorNumber = LookupPrivilegeValue("", _
                      SE_RESTORE_NAME, _
                      RestoreLuid)
        If ErrorNumber = 0 Then Throw New System.ComponentModel.Win32Exception()

        ErrorNumber = LookupPrivilegeValue("", _
                      SE_BACKUP_NAME, _
                      BackupLuid)
        If ErrorNumber = 0 Then Throw New System.ComponentModel.Win32Exception()

        ' Each privilege is enabled by its own call with a single-entry TOKEN_PRIVILEGES.
        TP1.PrivilegeCount = 1
        TP1.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP1.Privileges.luid = RestoreLuid

        RetLen = 0
        ErrorNumber = AdjustTokenPrivileges(MyToken, 0, _
                  TP1, TP1.Size(), PreviousState, RetLen)
        If ErrorNumber = 0 Then Throw New System.ComponentModel.Win32Exception()

        TP2.PrivilegeCount = 1
        TP2.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP2.Privileges.luid = BackupLuid

        ' bRegistryHive is set even if this second adjustment then throws.
        ErrorNumber = AdjustTokenPrivileges(MyToken, 0, _
                  TP2, TP2.Size(), PreviousState, RetLen)
        Me.bRegistryHive = True
        If ErrorNumber = 0 Then Throw New System.ComponentModel.Win32Exception()
        Finally
            ' Closing the handle leaves the enabled privileges on the process token.
            CloseHandle(MyToken)
            MyToken = IntPtr.Zero
        End Try
    End Sub

    ''' <summary>
    ''' Mounts the hive file under HKEY_USERS with the given name; a nonzero code becomes a
    ''' Win32Exception carrying that code.
    ''' </summary>
    Private Sub load_reg(ByVal ip_path As String, ByVal strKeyName As String)
        Dim bResult As Integer = RegLoadKey(HKEY_USERS, strKeyName, ip_path)
        If bResult <> 0 Then
            Throw New System.ComponentModel.Win32Exception(bResult)
        End If
    End Sub

    ''' <summary>
    ''' Unmounts the named hive only when enable is True, throwing on a nonzero code.
    ''' </summary>
    Private Sub unload_reg(ByVal strKeyName As String, ByVal enable As Boolean)
        If enable = True Then
            Dim bResult As Integer = RegUnLoadKey(HKEY_USERS, strKeyName)
            If bResult <> 0 Then
                Throw New System.ComponentModel.Win32Exception(bResult)
            End If
        End If
        hBlob = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Enter acts like the Add button; the blank check there still applies.
    ''' </summary>
    Private Sub txtAddAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddAddress.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Call btnAddAddress_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Enables Add once text is present; only a completed add disables it again.
    ''' </summary>
    Private Sub txtAddAddress_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddAddress.KeyUp
        If Len(txtAddAddress.Text.Trim) > 0 Then Me.btnAddAddress.Enabled = True
    End Sub

    Private Sub lblRestrictedListDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRestrictedListDesc.Click, Label2.Click

    End Sub
End Class
