''' <summary>
''' Collects a new administrator password twice, checks it, and stores its salted hash in the setup
''' table through the shared Common helper. Control runs from a click on the Continue picture box,
''' or Enter in the confirm box, through validation, the database update, granting Everyone access
''' to the database files and folder, and a success message. It then hands over to frmUser with its
''' reboot flag set. On load the theme's minimize and close buttons are hidden, so the form is left
''' mainly through the Continue path.
''' </summary>
Public Class frmCreateAdminPassword
    Inherits System.Windows.Forms.Form

    Dim objCommon As New Common

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Rounded shape and controls are applied after InitializeComponent, because the
        ' designer-created controls must exist before they can be reshaped.
        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Me, True)

    End Sub

    '---------------------------------- Paint Custom Image -------------------------------------
    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint

        ' The caption is drawn over the picture box image at offset (40, 8) on each repaint, so
        ' the text stays on top when the hover image is swapped.
        Using fnt As New System.Drawing.Font("Trebuchet MS", 10, FontStyle.Bold), br As New System.Drawing.SolidBrush(Color.White)
        With e
            .Graphics.DrawString("Continue", _
                           fnt, _
                           br, _
                           40, 8)
        End With
        End Using

    End Sub
    '!!!! paint on the cancel button
    Private Sub pbxCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New System.Drawing.Font("Trebuchet MS", 10, FontStyle.Bold), br As New System.Drawing.SolidBrush(Color.White)
        With e
            .Graphics.DrawString("Cancel", _
                           fnt, _
                           br, _
                           40, 8)
        End With
        End Using

    End Sub
    '--------------------- Mouse Hover Effect for OK button -------------------------------------
    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter

        ' Hover image; MouseLeave below restores the normal one, and the pair must stay matched or
        ' the button keeps its highlighted look.
        pbxOK.Image = My.Resources.options_h


    End Sub

    Private Sub pbxOK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseLeave

        pbxOK.Image = My.Resources.options

    End Sub

    Private Sub pbxCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub pbxCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub pbxCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Disposing closes the form without running the save path.
        Me.Dispose()
        System.GC.Collect()

    End Sub

    Private Sub pbxOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.Click

        Try

            Dim strQuery As String

            ' Length is counted after trimming, so "abc" or "  ab  " is rejected while "abcd"
            ' passes; the same trimmed text is compared and hashed below.
            If Len(txtNewPassword.Text.Trim) <= 3 Then
                objCommon.MessageShow_Error("Password length should be greater than 3.")
                txtNewPassword.Focus()
                Exit Sub
            End If
            If txtConfirmNewPassword.Text.Trim = "" Then
                objCommon.MessageShow_Error("Confirm New Password cannot be blank.")
                txtConfirmNewPassword.Focus()
                Exit Sub
            End If
            ' Both boxes are compared trimmed, so "pass1 " and "pass1" count as a match.
            If txtConfirmNewPassword.Text.Trim <> txtNewPassword.Text.Trim Then
                objCommon.MessageShow_Error("Confirm New Password does not match with New Password.")
                txtConfirmNewPassword.Focus()
                Exit Sub
            End If

            ' ********* change the password (stored salted and hashed, see Common.HashPassword)
            strQuery = "UPDATE " & "[setup]" & " SET " & "[Password]" & "='" & Replace(Common.HashPassword(txtNewPassword.Text.Trim), "'", "''") & "'"
            ' The UPDATE has no WHERE clause, so every row of setup gets the new hash. Quotes in
            ' the hash are doubled so they can't end the SQL string literal.
            objCommon.ExecuteDML(strQuery)

            ' ********* update file permission
            Try

                ' Its own Try means a permission failure is only logged and the success path still
                ' runs, because the password is already saved by this point.
                objCommon.PermissionSetFileEveryone(True, Application.StartupPath + "\Database\PCS.mdb")
                objCommon.PermissionSetFileEveryone(True, Application.StartupPath + "\Database\PCS.ldb")
                objCommon.PermissionSetFolderEveryone(True, Application.StartupPath + "\Database")


            Catch ex As Exception
                Common.ErrorLog("", System.Environment.MachineName, Me.Name, "pbxOK_Click-> Permission allowance", ex.Message)
            End Try

            Dim tmpmsg2 As String

            tmpmsg2 = "Your Child Safe Solutions admin password has been created sucessfully."
            tmpmsg2 += vbNewLine & vbNewLine & "Child Safe Solutions will now restart your computer."
            tmpmsg2 += vbNewLine & vbNewLine & "Following restart you must now set a password on your windows administrator account."
            tmpmsg2 += vbNewLine & vbNewLine & "All existing windows users with limited administrator rights will now be applied the highest level of filtering by default."
            tmpmsg2 += vbNewLine & "To change this you must configure each account individualy, refering to the user guide for instructions on how to do this."

            objCommon.MessageShow_Success(tmpmsg2)

            Me.Cursor = Cursors.WaitCursor

            ' The form is hidden before frmUser is shown, and closed only after bReboot is set and
            ' Show is called.
            Me.Hide()
            Dim frmUserx As New frmUser
            frmUserx.bReboot = True
            frmUserx.Show()
            Me.Close()

        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "pbxOK_Click", ex.Message)
            objCommon.MessageShow_Error("Admin password could not be created. " & ex.Message)
        Finally
            ' Runs on every exit, including the early Exit Sub returns, so the wait cursor set
            ' above is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both boxes on each load stops earlier text from carrying over. Focus starts in the
    ''' first box.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.EntryTheme1.pbxMinimize.Visible = False
        Me.EntryTheme1.pbxClose.Visible = False
        Me.EntryTheme1.reg_close = True

        txtNewPassword.Text = ""
        txtConfirmNewPassword.Text = ""
        txtNewPassword.Select()
        txtNewPassword.Focus()

    End Sub


    Private Sub txtConfirmNewPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConfirmNewPassword.KeyPress

        ' Chr(13) is the Enter key. It runs the same validation and save as a click.
        If e.KeyChar = Chr(13) Then
            pbxOK_Click(sender, e)
        End If

    End Sub

End Class
