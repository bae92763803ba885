''' <summary>
''' Gates the uninstall screen behind an admin password that must be typed twice. Continue, by click
''' or by Enter in the confirm box, loads the stored password from the first Setup row, checks that
''' both entries match, then passes the entry and the stored value to Common.VerifyPassword. On
''' success frmUninstall opens and this form hides; on failure both boxes are cleared and focus
''' returns to the first. Cancel disposes the form, and the picture-box buttons draw their own
''' captions and swap hover images.
''' </summary>
Public Class frmValidatePWD
    ''' <summary>
    ''' Instance used for the data query and error boxes; other helpers are shared members called on
    ''' Common.
    ''' </summary>
    Dim objCommon As New Common
    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Common.MakeRoundedForm(Me)
        ' Runs after InitializeComponent so that the form and its controls already exist.
        Common.MakeRoundedControls(Me, True)

    End Sub

    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            ' The caption is drawn over the button image at a fixed offset on every repaint,
            ' including after hover image swaps.
            e.Graphics.DrawString("Continue", fnt, br, 40, 8)
        End Using
    End Sub
    Private Sub pbxCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxCancel.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Cancel", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
        pbxOK.Image = My.Resources.options_h
    End Sub

    Private Sub pbxOK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseLeave
        pbxOK.Image = My.Resources.options
    End Sub

    Private Sub pbxCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxCancel.MouseEnter
        pbxCancel.Image = My.Resources.cancel_h
    End Sub
    Private Sub pbxCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxCancel.MouseLeave
        pbxCancel.Image = My.Resources.cancel
    End Sub

    Private Sub pbxCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxCancel.Click
        Me.Dispose()
        GC.Collect()
    End Sub

    Private Sub pbxOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOK.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim strSql As String
            Dim dtblSetup As New DataTable("Setup")
            strSql = "Select * From [Setup]"
            ' Only the table name is taken from the empty table; the query result replaces it.
            dtblSetup = objCommon.CreateDataTable(strSql, dtblSetup.TableName)

            With dtblSetup
                If .Rows.Count > 0 Then
                    ' Concatenating with "" turns a DBNull password into an empty string before
                    ' Trim. With no rows, the previous value stays.
                    Common.gSiteEnablePWD = Trim(.Rows(0)("Password") & "")
                End If
            End With

            ' Both entries are trimmed, so surrounding spaces are ignored, and a mismatch stops
            ' before any verification.
            If txtConfirmNewPassword.Text.Trim <> txtNewPassword.Text.Trim Then
                objCommon.MessageShow_Error("Confirm Password does not match with Password.")
                txtConfirmNewPassword.Focus()
                Exit Sub
            End If

            If Common.VerifyPassword(txtNewPassword.Text.Trim, Common.gSiteEnablePWD) Then
                Dim frmuni As New frmUninstall
                frmuni.Show()
                ' The form is hidden, not closed, while frmUninstall is shown.
                Me.Hide()

            Else
                objCommon.MessageShow_Error("You are not Authorised to Uninstall the Product." & vbCrLf & "Please put correct Admin Password.")
                With txtNewPassword
                    .Text = ""
                    .Select()
                    .Focus()
                End With
                txtConfirmNewPassword.Text = ""

            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "pbxOK_Click", ex.Message)
            objCommon.MessageShow_Error("Unable to verify the Admin Password. Please try again.")
        Finally
            GC.Collect()
            ' Runs on every path, including the Exit Sub after a mismatch, so the wait cursor is
            ' always reset.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EntryTheme1.pbxMinimize.Visible = False
        EntryTheme1.pbxClose.Visible = False
        ' Hides the theme's minimize and close buttons, leaving Continue and Cancel as the visible
        ' ways out.
        EntryTheme1.reg_close = True
        txtNewPassword.Text = ""
        txtConfirmNewPassword.Text = ""
        txtNewPassword.Select()
        txtNewPassword.Focus()
    End Sub

    Private Sub txtConfirmNewPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConfirmNewPassword.KeyPress
        ' Chr(13) is Enter, which runs the same path as clicking Continue.
        If e.KeyChar = Chr(13) Then
            pbxOK_Click(sender, e)
        Else
            Exit Sub

        End If
    End Sub
End Class
