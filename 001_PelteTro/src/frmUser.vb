Imports System.Data.OleDb

''' <summary>
''' Home: the Windows accounts of the Administrators and Users groups. From here an account is
''' added (frmUserCreate), its restrictions edited (frmEditUser) or it is removed.
''' </summary>
Public Class frmUser

    Private objCommon As New Common
    Private dtUsers As New DataTable

    ''' <summary>
    ''' Set by frmCreateAdminPassword after the first admin password: every existing limited
    ''' account then gets the highest filtering profile and the computer restarts.
    ''' </summary>
    Public bReboot As Boolean = False

    Public Sub New()
        InitializeComponent()
        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Panel1, True)
        AddHandler dgvUsers.RowPostPaint, AddressOf Common.dgv_RowPostPaint
        AddHandler dgvUsers.CellPainting, AddressOf Common.dgv_CellPainting
    End Sub

    ''' <summary>
    ''' Grants the account (given as MACHINE\name) full rights on the file.
    ''' </summary>
    Public Shared Sub ApplyPerms(ByVal path As String, ByVal user As String)
        Dim objPerm As New Common
        objPerm.PermissionSet(True, user.Substring(user.LastIndexOf("\") + 1), path)
    End Sub

    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCommon.InitialiseUserControlForms(Theme1)
        Theme1.ToolTipTitle = "Home Guide"
        Theme1.ToolTipText = "1. Add User - Create a new Windows account with a restriction profile." & vbCrLf & _
                             "2. Edit User - Select an account and manage its restrictions." & vbCrLf & _
                             "3. Remove User - Select an account and remove it."
        PopulateUsers()
        If bReboot Then
            SetHighestProfileForLimitedUsers()
            Try
                Process.Start("shutdown.exe", "-r -f -t 5")
            Catch ex As Exception
                Common.ErrorLog("", Environment.MachineName, Me.Name, "frmUser_Load : restart", ex.Message)
            End Try
        End If
    End Sub

    Private Sub PopulateUsers()
        Dim strMachineName As String = Environment.MachineName
        dtUsers = objCommon.PrepareDataTable(New DataTable("Users"))
        objCommon.GetUsers(strMachineName, "Administrators", dtUsers)
        objCommon.GetUsers(strMachineName, "Users", dtUsers)
        For Each dr As DataRow In dtUsers.Select("UserName='" & frmUserCreate.gDORMELIAAdmin & "'")
            dtUsers.Rows.Remove(dr)
        Next
        With dgvUsers
            .DataSource = dtUsers
            .Columns("UserName").HeaderText = "User Account"
            .Columns("Type").HeaderText = "User Type"
            .Columns("UserName").Width = 200
            .Columns("Type").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Every account that is only in the Users group gets the Child profile (1), the most
    ''' restricted one, with that profile's default web filter, policies and blocked programs.
    ''' </summary>
    Private Sub SetHighestProfileForLimitedUsers()
        Dim frmProfile As New frmUserCreate
        Try
            For Each drUser As DataRow In dtUsers.Rows
                Dim strUser As String = drUser("UserName").ToString
                If drUser("Type").ToString = "Users" AndAlso dtUsers.Select("Type='Administrators' AND UserName='" & strUser.Replace("'", "''") & "'").Length = 0 Then
                    objCommon.Setconnection()
                    Dim cmdDelete As OleDbCommand = objCommon.createCommand("DELETE FROM UsrAccountMaster WHERE UsrLogInName = ?")
                    cmdDelete.Parameters.AddWithValue("@UsrLogInName", strUser)
                    cmdDelete.ExecuteNonQuery()

                    Dim dt As New DataTable("UsrAccountMaster")
                    dt.Columns.Add("UsrLogInName")
                    dt.Columns.Add("UsrAccountTypeID_FK")
                    dt.Columns.Add("UsrProfileID_FK")
                    dt.Rows.Add(strUser, "2", "1")
                    objCommon.InsertUpdate(dt, True)

                    frmProfile.ResetWebFilteringSettingsByProfile(strUser, "1")
                    frmProfile.ResetWindowsAdvancedSettingsByProfile(strUser, "1")
                    frmProfile.ResetProgramSettingsByProfile(strUser, 1)
                End If
            Next
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "SetHighestProfileForLimitedUsers", ex.Message)
        Finally
            frmProfile.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The row of the account picked in the grid, or Nothing (with a message) when none is.
    ''' </summary>
    Private Function SelectedUser() As DataGridViewRow
        If dgvUsers.CurrentRow Is Nothing Then
            objCommon.MessageShow_Error("Please select a User Account first!")
        End If
        Return dgvUsers.CurrentRow
    End Function

    Private Sub pbxAddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddUser.Click
        Dim frmCreate As New frmUserCreate
        frmCreate.ShowDialog()
        frmCreate.Dispose()
        PopulateUsers()
    End Sub

    Private Sub pbxEditUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxEditUser.Click
        Dim row As DataGridViewRow = SelectedUser()
        If row Is Nothing Then Exit Sub

        Common.gUserName = row.Cells("UserName").Value.ToString
        Common.gDisplayName = Common.gUserName
        Common.gUserType = row.Cells("Type").Value.ToString
        Dim dt As New DataTable("UsrAccountMaster")
        Dim da As OleDbDataAdapter = objCommon.CreateAdapter("SELECT UsrProfileID_FK FROM UsrAccountMaster WHERE UsrLogInName = ?")
        da.SelectCommand.Parameters.AddWithValue("@UsrLogInName", Common.gUserName)
        da.Fill(dt)
        Common.gProfileID = If(dt.Rows.Count > 0, dt.Rows(0)(0) & "", "")

        Dim frmEdit As New frmEditUser
        frmEdit.ShowDialog()
        frmEdit.Dispose()
        PopulateUsers()
    End Sub

    Private Sub pbxRemoveUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxRemoveUser.Click
        Dim row As DataGridViewRow = SelectedUser()
        If row Is Nothing Then Exit Sub

        Dim strUser As String = row.Cells("UserName").Value.ToString
        If row.Cells("Status").Value.ToString = "Logged On" Then
            objCommon.MessageShow_Error("The account " & strUser & " is logged on and cannot be removed.")
            Exit Sub
        End If
        If MessageBox.Show("Are you sure to remove the account " & strUser & "?", "Remove User", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Try
                Common.gUserName = strUser
                objCommon.DeleteUser()
                objCommon.RemoveSystemUser(strUser)
            Catch ex As Exception
                objCommon.MessageShow_Error(ex.Message)
            End Try
            PopulateUsers()
        End If
    End Sub

    ' The three buttons are painted alike: the caption in Tag over the image, and the image of the
    ' same name with "_h" while the pointer is over it (pbxAddUser: adduser / adduser_h).
    Private Sub pbxUser_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxAddUser.Paint, pbxEditUser.Paint, pbxRemoveUser.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString(CType(sender, PictureBox).Tag, fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxUser_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddUser.MouseEnter, pbxEditUser.MouseEnter, pbxRemoveUser.MouseEnter
        SetButtonImage(CType(sender, PictureBox), "_h")
    End Sub

    Private Sub pbxUser_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddUser.MouseLeave, pbxEditUser.MouseLeave, pbxRemoveUser.MouseLeave
        SetButtonImage(CType(sender, PictureBox), "")
    End Sub

    Private Shared Sub SetButtonImage(ByVal pbx As PictureBox, ByVal strSuffix As String)
        pbx.Image = CType(My.Resources.ResourceManager.GetObject(pbx.Name.Substring(3).ToLower & strSuffix), Image)
    End Sub

End Class
