' Handles two trees on the user-editing form: TreeView2, whose web-filter category checkboxes are
' filled from the database, and trvProgramList, which mirrors the all-users Start Menu and keeps
' an access state per entry as its image index, with 2 marking restricted programs.
' LoadTreeViewDir builds the first level of Start Menu folders. BeforeExpand then fills each
' folder on demand through AddFolders and AddFiles, which keep only shortcuts that FindExeOf
' resolves to an .exe. Clicks and the allow/restrict controls change image indices, and
' ChangeAccess pushes a state down to descendants or recomputes ancestors. SaveProgramAccess turns
' the tree into UsrProgramAccessMaster rows, then clears and rewrites the user's DisallowRun
' registry policy in the hive loaded from their NTUSER.DAT.
Imports Microsoft.Win32

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region "Populate Program Tree"


    ''' <summary>
    ''' Restores the checkbox state of TreeView2 and the safe-search box for Common.gUserName. All
    ''' nodes are cleared first, so entries with no row in TrnWebFilterCategory end up unchecked.
    ''' The third column (index 2) of each row is then matched against node Name, top-level nodes in
    ''' one pass and child nodes in the next. Errors are shown to the user, not only logged.
    ''' </summary>
    Private Sub PopulateCheckNode()
        Dim ds As DataSet
        Dim strQuery As String
        Dim selectedNode As System.Windows.Forms.TreeNode
        Dim dataRow, manRows As DataRow
        Dim tnode_progname As Windows.Forms.TreeNode
        Try
            UncheckallNodes()
            For Each selectedNode In GetNode(TreeView2.Nodes)
                If Not selectedNode.Parent Is Nothing Then
                    selectedNode.Checked = False
                End If
            Next
            ' Single quotes in the user name are doubled so the value fits inside the SQL string
            ' literal; the other queries in this class do the same.
            strQuery = "Select * from TrnWebFilterCategory where UserID_FK='" & Replace(Common.gUserName, "'", "''") & "'"
            ds = common.CreateDataSet(strQuery)
            If ds.Tables(0).Rows.Count > 0 Then
                For Each selectedNode In GetNode(TreeView2.Nodes)
                    If selectedNode.Parent Is Nothing Then
                        For Each dataRow In ds.Tables(0).Rows
                            If dataRow(2).ToString = selectedNode.Name Then
                                selectedNode.Checked = True
                            End If
                        Next
                    End If

                Next
            End If

            ' The second pass reuses the same result set for nodes that have a parent, so a row
            ' whose third column equals a child's Name checks that child.
            For Each tnode_progname In GetNode(TreeView2.Nodes)
                If Not tnode_progname.Parent Is Nothing Then
                    tnode_progname.Checked = False
                End If
            Next
            ' When the user has no category rows, both passes are skipped and every node stays
            ' unchecked.
            If ds.Tables(0).Rows.Count > 0 Then
                For Each tnode_progname In GetNode(TreeView2.Nodes)
                    If Not tnode_progname.Parent Is Nothing Then
                        For Each manRows In ds.Tables(0).Rows
                            If manRows(2).ToString = tnode_progname.Name Then
                                tnode_progname.Checked = True
                            End If
                        Next
                    End If
                Next
            End If


            strQuery = "Select EnableSafeSearch from UsrAccountMaster where UsrLogInName='" & Replace(Common.gUserName, "'", "''") & "'"
            ds = common.CreateDataSet(strQuery)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Concatenating with an empty string turns a DBNull column into "", so a null
                ' value leaves the box unchecked. Any value other than "Y", or a missing account
                ' row, does the same.
                If ds.Tables(0).Rows(0)("EnableSafeSearch") & "" = "Y" Then
                    chkEnableSafeSearch.Checked = True
                Else
                    chkEnableSafeSearch.Checked = False
                End If
            Else
                chkEnableSafeSearch.Checked = False
            End If
        Catch ex As Exception
            common.MessageShow_Error(ex.ToString)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Flattens a node collection in pre-order: each node is added before its own descendants, so a
    ''' tree A(A1, A2), B gives [A, A1, A2, B]. The test holds for checked and unchecked nodes
    ''' alike, so every node is collected. FindRecursive is also called once for each node during
    ''' the walk.
    ''' </summary>
    Private Function GetNode(ByVal node As TreeNodeCollection) As List(Of Windows.Forms.TreeNode)
        Dim tnode As Windows.Forms.TreeNode
        Dim allNodes As New List(Of Windows.Forms.TreeNode)
        For Each tnode In node
            If tnode.Checked Or (tnode.Checked = False) Then
                allNodes.Add(tnode)
            End If
            allNodes.AddRange(GetNode(tnode.Nodes))
            FindRecursive(tnode)
        Next
        Return allNodes
    End Function

    ''' <summary>
    ''' Clears the check on every node of TreeView2 at every depth.
    ''' </summary>
    Private Sub UncheckallNodes()
        Dim tnode As Windows.Forms.TreeNode
        For Each tnode In GetNode(TreeView2.Nodes)
            tnode.Checked = False
        Next
    End Sub
    ''' <summary>
    ''' Overload that sets every node of TreeView2 to the given checked state instead of clearing
    ''' it.
    ''' </summary>
    Private Sub UncheckallNodes(ByVal bChecked As Boolean)
        Dim tnode As Windows.Forms.TreeNode
        For Each tnode In GetNode(TreeView2.Nodes)
            tnode.Checked = bChecked
        Next
    End Sub
#End Region
#Region "Program Access"
    ''' <summary>
    ''' Rebuilds trvProgramList with a root "Start Menu" node and one node per folder directly under
    ''' the all-users Start Menu Programs directory. The root's Tag "0" is what stops ChangeAccess
    ''' from climbing further. Each folder node keeps its full path in Name and gets a placeholder
    ''' child so it shows an expand sign. Its contents are loaded by trvProgramList_BeforeExpand.
    ''' Errors are only logged, which leaves the tree as far as it was built.
    ''' </summary>
    Public Sub LoadTreeViewDir()
        Try
            intProgramPercent = 0
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            GetAccessStatus()
            Dim parentNode As TreeNode
            Dim strParDir As String
            Dim progressbardelegate As DelegateSetProgramListProgressBar
            Dim subNodeUNC As TreeNode
            Dim strActualDir As String
            Dim strStrings As String()
            trvProgramList.Nodes.Clear()
            trvProgramList.Nodes.Clear()
            parentNode = New TreeNode()
            parentNode.Text = "Start Menu"
            parentNode.Name = parentNode.Text
            parentNode.Tag = "0"
            parentNode.ImageIndex = 1
            parentNode.SelectedImageIndex = 1
            If bProgramGetAccess Then
                ChangeProgramAccessStatus(parentNode)
            End If
            trvProgramList.Nodes.Add(parentNode)
            strParDir = System.Environment.GetEnvironmentVariable("ALLUSERSPROFILE")
            strParDir = strParDir & "\Start Menu\Programs"
            Dim subdirs As String()
            Dim folder As String
            subdirs = System.IO.Directory.GetDirectories(strParDir)
            ' The last segment after splitting on backslash and the platform separator becomes the
            ' display text, e.g. "...\Programs\Accessories" shows as "Accessories".
            Dim tSplitValue As Char() = {"\", IO.Path.DirectorySeparatorChar}           'Characters to Split Dir Path
            For Each folder In subdirs
                strActualDir = folder
                strStrings = strActualDir.Split(tSplitValue)
                ' Key "1" marks Start Menu subfolders; deeper folders get "2" and shortcuts "3".
                ' Image index 1 starts each folder in the same state as the root.
                subNodeUNC = trvProgramList.Nodes(0).Nodes.Add("1", strStrings(strStrings.Length - 1), 1, 1)
                subNodeUNC.Name = folder        'Full Path With Sub Folders
                subNodeUNC.Nodes.Add(Dummy)     'To Show (+) Plus
                If bProgramGetAccess Then
                    ChangeProgramAccessStatus(subNodeUNC)
                End If
                ' ExpandAll raises BeforeExpand on the new folder node, and that handler swaps the
                ' placeholder for the folder's real contents.
                trvProgramList.ExpandAll()
                ' The value sent to the progress bar rises by one per folder, not by a percentage.
                ' With 12 folders it sends 1 through 12, and the call after the loop sends 100.
                intProgramPercent = intProgramPercent + 1
                progressbardelegate = AddressOf SetProgramListProgressBar
                ' Invoke runs SetProgramListProgressBar on the thread that owns the form.
                Me.Invoke(progressbardelegate, intProgramPercent)
            Next
            ' Set only when every folder was added without an exception reaching the Catch.
            bProgramPopulation = True
            progressbardelegate = AddressOf SetProgramListProgressBar
            Me.Invoke(progressbardelegate, 100)
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "LoadTreeViewDir", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Adds a child node for each file in the folder stored in nod.Name whose shortcut FindExeOf
    ''' resolves to a path ending in ".exe" in any case. Files with the exact extension ".ini" are
    ''' skipped. Each new node takes the parent's image index, so it starts in the parent's access
    ''' state. It keeps the file path in Name and the resolved executable path in ToolTipText, which
    ''' AddProgramAccessDataRow later reads.
    ''' </summary>
    Private Sub AddFiles(ByVal nod As System.Windows.Forms.TreeNode)
        Try
            Dim strActualDir, strExeFileIcon, strExeFile As String
            Dim subNodeUNC As TreeNode
            strActualDir = nod.Name

            For Each NodeName As String In System.IO.Directory.GetFiles(strActualDir)
                strExeFileIcon = strActualDir & "\" & System.IO.Path.GetFileName(NodeName)
                If Not System.IO.Path.GetExtension(NodeName).ToString.Trim = ".ini" Then
                    strExeFile = FindExeOf(System.IO.Path.GetFullPath(NodeName).ToString)
                    ' FindExeOf returns Nothing after a logged error and "" for paths containing
                    ' "url"; both fail this test, so no node is added.
                    If strExeFile IsNot Nothing AndAlso strExeFile.Trim.EndsWith(".exe", StringComparison.CurrentCultureIgnoreCase) Then
                        subNodeUNC = nod.Nodes.Add("3", System.IO.Path.GetFileNameWithoutExtension(NodeName), nod.ImageIndex, nod.SelectedImageIndex)
                        subNodeUNC.Tag = ItemType.File
                        subNodeUNC.Name = strExeFileIcon
                        subNodeUNC.ToolTipText = strExeFile
                        If bProgramGetAccess Then
                            ChangeProgramAccessStatus(subNodeUNC)
                        End If
                    End If
                End If

            Next
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "AddFiles", ex.Message)
        Finally
            GC.Collect()

        End Try
    End Sub
    ''' <summary>
    ''' Adds a child node for each subfolder that directly contains at least one shortcut resolving
    ''' to an .exe. A subfolder that holds only further subfolders is not shown. Added folders get a
    ''' placeholder child so they can be expanded, and they take the parent's image index.
    ''' </summary>
    Private Sub AddFolders(ByVal nod As System.Windows.Forms.TreeNode)
        Try
            Dim bLoadFolder As Boolean = False
            Dim strActualDir, strDirFilePath, strDirExeFileIcon, strDirExeFile As String
            Dim subNodeDirUNC As TreeNode
            strActualDir = nod.Name
            For Each NodeName As String In System.IO.Directory.GetDirectories(strActualDir)
                bLoadFolder = False
                strDirExeFileIcon = strActualDir & "\" & System.IO.Path.GetFileName(NodeName)
                Try
                    ' The first matching file ends the scan through GoTo L1. An error while
                    ' listing the files is swallowed and the folder is skipped, because
                    ' bLoadFolder is True only once that GoTo has been taken.
                    For Each NodeFileName As String In System.IO.Directory.GetFiles(strDirExeFileIcon)
                        strDirFilePath = strActualDir & "\" & System.IO.Path.GetFileName(NodeFileName)
                        If Not System.IO.Path.GetExtension(NodeFileName).ToString.Trim = ".ini" Then
                            strDirExeFile = FindExeOf(System.IO.Path.GetFullPath(NodeFileName).ToString.ToLower)
                            If strDirExeFile IsNot Nothing AndAlso strDirExeFile.Trim.EndsWith(".exe", StringComparison.CurrentCultureIgnoreCase) Then
                                bLoadFolder = True
                                GoTo L1
                            Else : bLoadFolder = False
                            End If
                        End If
                    Next
                Catch
                End Try
L1:             If bLoadFolder Then
                    ' Key "2" marks a nested folder; Name keeps its full path for the next
                    ' expansion.
                    subNodeDirUNC = nod.Nodes.Add("2", System.IO.Path.GetFileNameWithoutExtension(NodeName), nod.ImageIndex, nod.SelectedImageIndex)
                    subNodeDirUNC.Tag = ItemType.Directory
                    subNodeDirUNC.Name = strDirExeFileIcon
                    subNodeDirUNC.Nodes.Add(Dummy)
                    If bProgramGetAccess Then
                        ChangeProgramAccessStatus(subNodeDirUNC)
                    End If
                End If


            Next
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "AddFolders", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time a node is about to expand. Existing children, whether the placeholder or
    ''' contents from an earlier expansion, are discarded and reloaded, folders first and shortcuts
    ''' after. Reloaded children copy the node's current image index, so states set on single
    ''' children before collapsing give way to the parent's, unless ChangeProgramAccessStatus
    ''' changes them. The root is recognised by its text and never reloaded. IO errors are ignored
    ''' without logging.
    ''' </summary>
    Private Sub trvProgramList_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvProgramList.BeforeExpand
        Try
            If e.Node.Text <> "Start Menu" Then
                e.Node.Nodes.Clear()
                AddFolders(e.Node)
                AddFiles(e.Node)
            End If
        Catch ex As System.IO.IOException
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "trvProgramList_BeforeExpand", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the access state of the node only if it is already selected: 1 becomes 2, 2 becomes
    ''' 1 and 4 becomes 1, while 3 stays. A node with any descendants, including a placeholder, then
    ''' pushes its new state down with ChangeAccess "Parent". A leaf instead has its ancestors
    ''' recomputed with "Child". The ancestors of a clicked folder are not recomputed on this path.
    ''' </summary>
    Private Sub trvProgramList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvProgramList.NodeMouseClick
        Try
            If e.Node.IsSelected = True Then
                If e.Node.SelectedImageIndex = 1 Then
                    e.Node.ImageIndex = 2
                    e.Node.SelectedImageIndex = 2
                ElseIf e.Node.SelectedImageIndex = 2 Then
                    e.Node.ImageIndex = 1
                    e.Node.SelectedImageIndex = 1
                ElseIf e.Node.SelectedImageIndex = 4 Then
                    e.Node.ImageIndex = 1
                    e.Node.SelectedImageIndex = 1
                End If
                If e.Node.GetNodeCount(True) > 0 Then
                    ChangeAccess(e.Node, "Parent")
                Else
                    ChangeAccess(e.Node, "Child")
                End If
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "trvProgramList_NodeMouseClick", ex.Message)
        Finally
            trvProgramList.ResumeLayout()
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the shortcut file through the Windows Script Host and returns the program it starts.
    ''' Paths containing "url" return "" at once. Installer-advertised shortcuts, whose target or
    ''' icon lies under \windows\installer\, are resolved by MsiShortcutParser.ParseShortcut.
    ''' Otherwise the function returns the target when it contains ".exe", else the icon location
    ''' without its ",index" suffix, e.g. "C:\App\app.exe,0" gives "C:\App\app.exe". Any error is
    ''' logged and Nothing is returned.
    ''' </summary>
    Function FindExeOf(ByVal LinkPathName As String) As String
        Dim shell As IWshRuntimeLibrary.WshShell
        Dim link As IWshRuntimeLibrary.IWshShortcut
        Try
            If LinkPathName.Contains("url") Then
                Return ""
            End If
            shell = New IWshRuntimeLibrary.WshShellClass
            link = shell.CreateShortcut(LinkPathName)
            If (link.TargetPath.Trim.ToLower.ToString.Contains("\windows\installer\")) Or _
               (link.IconLocation.Trim.ToLower.ToString.Contains("\windows\installer\")) Then
                Return MsiShortcutParser.ParseShortcut(LinkPathName).ToString
            End If
            If Not link.TargetPath.ToString.Contains(".exe") Then
                ' An icon location without a comma makes IndexOf return -1 and Remove throw, so
                ' the function returns Nothing through the Catch.
                Return link.IconLocation.ToString.Remove(link.IconLocation.Trim.IndexOf(","))
            Else
                Return link.TargetPath.ToString
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "FindExeOf", ex.Message)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' "Parent" copies nod's image index (1 to 4) to each direct child and recurses into children
    ''' that have children, so the whole subtree takes one state. "Child" recomputes nod's parent
    ''' from its children. If any two children differ the parent becomes 4, otherwise it takes their
    ''' shared index, and a single child is copied directly. The same is then done one level up,
    ''' unless the parent's Tag is "0", which stops at the Start Menu root.
    ''' </summary>
    Private Sub ChangeAccess(ByVal nod As System.Windows.Forms.TreeNode, ByVal NodeType As String)
        Try
            Dim i As Integer
            Dim tNodeParent As TreeNode
            If NodeType = "Parent" Then
                For i = 0 To nod.GetNodeCount(False) - 1
                    If nod.SelectedImageIndex = 1 Then
                        nod.Nodes.Item(i).ImageIndex = 1
                        nod.Nodes.Item(i).SelectedImageIndex = 1
                    ElseIf nod.SelectedImageIndex = 2 Then
                        nod.Nodes.Item(i).ImageIndex = 2
                        nod.Nodes.Item(i).SelectedImageIndex = 2
                    ElseIf nod.SelectedImageIndex = 3 Then
                        nod.Nodes.Item(i).ImageIndex = 3
                        nod.Nodes.Item(i).SelectedImageIndex = 3
                    ElseIf nod.SelectedImageIndex = 4 Then
                        nod.Nodes.Item(i).ImageIndex = 4
                        nod.Nodes.Item(i).SelectedImageIndex = 4
                    End If
                    If nod.Nodes.Item(i).GetNodeCount(False) > 0 Then
                        ChangeAccess(nod.Nodes.Item(i), "Parent")
                    End If
                Next
            ElseIf NodeType = "Child" Then
                tNodeParent = nod.Parent
                Try
                    If tNodeParent.GetNodeCount(False) > 1 Then
                        For i = 0 To tNodeParent.GetNodeCount(False) - 1
                            ' Worked case, children with indices 1, 1, 2: pair (0,1) matches, so
                            ' the parent takes 1; pair (0,2) differs, so the parent becomes 4 and
                            ' both loops are left through Jump.
                            For j As Integer = i + 1 To tNodeParent.GetNodeCount(False) - 1
                                If Not tNodeParent.Nodes.Item(i).ImageIndex = tNodeParent.Nodes.Item(j).ImageIndex Then
                                    tNodeParent.ImageIndex = 4
                                    tNodeParent.SelectedImageIndex = 4
                                    GoTo Jump
                                ElseIf tNodeParent.Nodes.Item(i).ImageIndex = tNodeParent.Nodes.Item(j).ImageIndex Then
                                    tNodeParent.ImageIndex = tNodeParent.Nodes.Item(i).ImageIndex
                                    tNodeParent.SelectedImageIndex = tNodeParent.Nodes.Item(i).SelectedImageIndex
                                End If
                            Next
                            If tNodeParent.ImageIndex = 0 Then Exit For
                        Next
                    ElseIf tNodeParent.GetNodeCount(False) = 1 Then
                        tNodeParent.ImageIndex = nod.ImageIndex
                        tNodeParent.SelectedImageIndex = nod.SelectedImageIndex
                    End If
                Catch
                End Try
Jump:           If tNodeParent.Tag <> "0" Then ChangeAccess(tNodeParent, "Child")
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "ChangeAccess", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Marks the node with index 1 and pushes that state to every descendant.
    ''' </summary>
    Private Sub AllowAllProgram(ByVal nod As System.Windows.Forms.TreeNode)
        Try
            nod.ImageIndex = 1
            nod.SelectedImageIndex = 1
            ChangeAccess(nod, "Parent")
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "AllowAllProgram", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Marks the node with index 2 and pushes that state to every descendant.
    ''' </summary>
    Private Sub RestrictAllProgram(ByVal nod As System.Windows.Forms.TreeNode)
        Try
            nod.ImageIndex = 2
            nod.SelectedImageIndex = 2
            ChangeAccess(nod, "Parent")
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "RestrictAllProgram", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Applies to the whole tree through its root node, then syncs the radio buttons. Clearing
    ''' rbtnLockDownComputer raises its CheckedChanged, which calls this handler once more. On that
    ''' pass both radio states are already set, so no further event follows.
    ''' </summary>
    Private Sub btnAllowAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllowAll.Click
        AllowAllProgram(trvProgramList.Nodes(0))
        rbtnAllowProgramAccess.Checked = True
        rbtnLockDownComputer.Checked = False
    End Sub
    ''' <summary>
    ''' Mirror of btnAllowAll_Click: clearing rbtnAllowProgramAccess re-enters this handler once,
    ''' and that second pass raises no further events.
    ''' </summary>
    Private Sub btnRestrictAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRestrictAll.Click
        RestrictAllProgram(trvProgramList.Nodes(0))
        rbtnAllowProgramAccess.Checked = False
        rbtnLockDownComputer.Checked = True
    End Sub
    ''' <summary>
    ''' Advances pbProgramList by one step per tick. Once the bar reaches its maximum, the bar and
    ''' the timer are both disabled. Finally resets the cursor on every tick, so the wait cursor
    ''' shows only while a tick runs.
    ''' </summary>
    Private Sub tmrProgramAccess_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrProgramAccess.Tick
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If pbProgramList.Value < pbProgramList.Maximum Then
                pbProgramList.PerformStep()
            Else
                pbProgramList.Enabled = False
                tmrProgramAccess.Enabled = False
                System.Windows.Forms.Cursor.Current = Cursors.Arrow
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "tmrProgramAccess_Tick", ex.Message)
        Finally
            GC.Collect()
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Writes one UsrProgramAccessMaster row per tree node and collects restricted executables into
    ''' gDTRestrictedProgramList, then stores the rows with InsertUpdate for the current user. Only
    ''' after that succeeds are the registry and UsrProgramBlocked rebuilt: DisallowRun is cleared,
    ''' blocked rows are deleted, and DisallowRun is written again only if some executable is
    ''' restricted. Returns True on that path and False when InsertUpdate fails. Exceptions are
    ''' logged and rethrown to the caller.
    ''' </summary>
    Private Function SaveProgramAccess() As Boolean
        Dim flag As Boolean
        ' Prepared before the tree walk, because AddProgramAccessDataRow appends the restricted
        ' executables to this table.
        gDTRestrictedProgramList = PrepareDataTable_ProgramAccess(gDTRestrictedProgramList)
        Dim dtProgramAccess As New DataTable("UsrProgramAccessMaster")
        dtProgramAccess.Columns.Add("UsrAccountID_FK")
        dtProgramAccess.Columns.Add("ProfileID_FK")
        dtProgramAccess.Columns.Add("ProgramName")
        dtProgramAccess.Columns.Add("ProgramRestrictionStyleID_FK")
        Try
            Dim dtProgramRestrictionList As DataTable

            ' Each root node's row comes first, followed by rows for all its descendants in
            ' pre-order.
            For i As Integer = 0 To trvProgramList.Nodes.Count - 1
                AddProgramAccessDataRow(dtProgramAccess, trvProgramList.Nodes.Item(i), gDTRestrictedProgramList)
                CheckChildNode(dtProgramAccess, trvProgramList.Nodes.Item(i))
            Next
            dtProgramRestrictionList = gDTRestrictedProgramList
            If common.InsertUpdate(dtProgramAccess, " WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'") Then
                flag = True
                Load_hv()
                strKeyName = Common.gUserName.ToString
                ' The key path is relative to HKEY_USERS and starts with the user name, the same
                ' name passed for loading and unloading the hive.
                Dim strPath As String = strKeyName.ToString & "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
                ' DisallowRun is emptied before Disable_Program writes it, so programs that are no
                ' longer restricted drop out of the policy.
                DeleteSubKeyChilds(strPath, Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName.ToString & "\NTUSER.DAT", strKeyName.ToString)
                Dim strQuery As String = "Delete from UsrProgramBlocked where UsrAccountID_FK='" & Replace(Common.gUserName, "'", "''") & "'"
                common.ExecuteDML(strQuery)
                If gDTRestrictedProgramList.Rows.Count > 0 Then
                    Disable_Program(strPath, True, "DisallowRun", Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName.ToString & "\NTUSER.DAT", strKeyName.ToString)
                End If
                BlockIMs()
                Return flag
            End If
        Catch ex As Exception
            flag = False
            Common.ErrorLog("", Environment.MachineName, Me.Name, "SaveProgramAccess", ex.Message)
            Throw ex
        Finally
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Loads the hive from ip_path, then leaves path\DisallowRun under HKEY_USERS absent or empty.
    ''' If the Explorer key is missing, it is created, and the delete finds no DisallowRun, which
    ''' raises no error because throwOnMissingSubKey is False. If Explorer exists but DisallowRun
    ''' does not, an empty DisallowRun is created. If both exist, the DisallowRun subtree is
    ''' deleted.
    ''' </summary>
    Public Sub DeleteSubKeyChilds(ByVal path As String, ByVal ip_path As String, ByVal strKeyName As String)

        load_reg(ip_path, strKeyName)

        Dim reg As RegistryKey = Registry.Users
        'Delete Disallow
        Dim regChildDeny As RegistryKey = Nothing
        Dim regChildDisallow As RegistryKey = Nothing
        ' The hive is unloaded in Finally, also when a key cannot be opened, created or deleted.
        Try
            regChildDeny = reg.OpenSubKey(path, True)
            regChildDisallow = reg.OpenSubKey(path & "\DisallowRun", True)
            If regChildDeny Is Nothing Then
                regChildDeny = reg.CreateSubKey(path)
            Else
                regChildDeny.Close()
                regChildDeny = reg.OpenSubKey(path & "\DisallowRun", True)
            End If

            If regChildDeny Is Nothing Then
                regChildDeny = reg.CreateSubKey(path & "\DisallowRun")
            Else
                reg.DeleteSubKeyTree(path & "\DisallowRun", False)
            End If
        Finally
            If regChildDeny IsNot Nothing Then regChildDeny.Close()
            If Not regChildDisallow Is Nothing Then
                regChildDisallow.Close()
            End If
            reg.Close()
            unload_reg(strKeyName, True)
        End Try
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Appends a row for the node to dt with the user, the profile, the node text, and the image
    ''' index as restriction style. A node with index 2 whose tooltip holds an .exe path, which only
    ''' shortcut nodes have, also adds its name and executable file name to the restriction list,
    ''' e.g. tooltip "C:\App\app.exe" gives ExeName "app.exe". Errors are logged and not passed on.
    ''' </summary>
    Private Sub AddProgramAccessDataRow(ByVal dt As DataTable, ByVal nod As System.Windows.Forms.TreeNode, ByVal dtProgramRestrictionList As DataTable)
        Try
            Dim row, RestRow As DataRow
            Dim strExeName() As String
            row = Nothing
            row = dt.NewRow

            row("UsrAccountID_FK") = Common.gUserName
            row("ProfileID_FK") = Common.gProfileID
            row("ProgramName") = nod.Text
            row("ProgramRestrictionStyleID_FK") = Convert.ToInt32(nod.ImageIndex)
            dt.Rows.Add(row)
            If nod.ImageIndex = 2 And nod.ToolTipText.ToString.EndsWith(".exe", StringComparison.CurrentCultureIgnoreCase) Then
                RestRow = Nothing
                RestRow = dtProgramRestrictionList.NewRow
                RestRow("ProgramName") = nod.Text.ToString
                strExeName = nod.ToolTipText.Split("\")
                RestRow("ExeName") = strExeName(strExeName.Length - 1).ToString
                dtProgramRestrictionList.Rows.Add(RestRow)
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "AddProgramAccessDataRow", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Adds rows for every descendant of nod, depth first: each child's row comes before the rows
    ''' of that child's own children. Restricted executables always go to gDTRestrictedProgramList.
    ''' </summary>
    Private Sub CheckChildNode(ByVal dt As DataTable, ByVal nod As System.Windows.Forms.TreeNode)
        If nod.GetNodeCount(True) > 0 Then
            For i As Integer = 0 To nod.GetNodeCount(False) - 1
                AddProgramAccessDataRow(dt, nod.Nodes.Item(i), gDTRestrictedProgramList)
                CheckChildNode(dt, nod.Nodes.Item(i))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Clearing this button restricts the whole tree; when it becomes checked, nothing happens
    ''' here.
    ''' </summary>
    Private Sub rbtnAllowProgramAccess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnAllowProgramAccess.CheckedChanged
        If Not rbtnAllowProgramAccess.Checked Then
            Dim tempe As System.EventArgs = New EventArgs
            btnRestrictAll_Click(e, tempe)
        End If
    End Sub
    ''' <summary>
    ''' Clearing this button allows the whole tree; when it becomes checked, nothing happens here.
    ''' </summary>
    Private Sub rbtnLockDownComputer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnLockDownComputer.CheckedChanged
        If Not rbtnLockDownComputer.Checked Then
            Dim tempe As System.EventArgs = New EventArgs
            btnAllowAll_Click(e, tempe)

        End If
    End Sub
#End Region

End Class
