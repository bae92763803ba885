''' <summary>
''' The login that the tray menu opens for the administrator: to extend the account's time (Label2) or
''' to bypass or lock it (Label1). Each caller makes its own label visible.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form

    Friend Label1 As New Label With {.AutoSize = True, .Location = New Point(12, 12), .Visible = False, _
        .Text = "An administrator's login is needed to bypass or lock this account."}
    Friend Label2 As New Label With {.AutoSize = True, .Location = New Point(12, 12), .Visible = False, _
        .Text = "An administrator's login is needed to extend this account's time."}

    Public Sub New()
        Controls.Add(Label1)
        Controls.Add(Label2)
        Text = "Login"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(380, 60)
    End Sub
End Class
