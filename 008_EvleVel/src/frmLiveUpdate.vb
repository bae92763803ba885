''' <summary>
''' Live Update: Next pings the update servers of MstServerList (Common.GetconnectionString, logged to
''' Pinging.txt) and opens the update server connection (Common.SetconnectionSQL); Cancel closes.
''' </summary>
Public Class frmLiveUpdate
    Inherits Form

    Private ReadOnly objCommon As New Common
    Private ReadOnly EntryTheme1 As New Skinner.EntryTheme With {.Dock = DockStyle.Fill, .reg_close = True}
    Private ReadOnly picSurfing As New PictureBox With {.Image = My.Resources.Surfing1, .Bounds = New Rectangle(12, 34, 120, 170), .SizeMode = PictureBoxSizeMode.StretchImage}
    Private ReadOnly picServer As New PictureBox With {.Image = My.Resources.servertopc, .Bounds = New Rectangle(146, 40, 240, 60), .SizeMode = PictureBoxSizeMode.StretchImage}
    Friend ReadOnly lblStatus As New Label With {.Bounds = New Rectangle(146, 108, 240, 96), .BackColor = Color.Transparent, .Text = "Click Next to check for new updates."}
    Friend WithEvents btnNext As New Button With {.Text = "Next", .BackgroundImage = My.Resources._next, .Bounds = New Rectangle(226, 214, 76, 28), .BackgroundImageLayout = ImageLayout.Stretch}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .BackgroundImage = My.Resources.cancel, .Bounds = New Rectangle(310, 214, 76, 28), .BackgroundImageLayout = ImageLayout.Stretch}

    Public Sub New()
        Text = "Live Update"
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 256)
        Controls.AddRange({picSurfing, picServer, lblStatus, btnNext, btnCancel, EntryTheme1})
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        lblStatus.Text = "Looking for an update server..."
        lblStatus.Refresh()
        objCommon.GetconnectionString()
        If Common.IPADD <> "" Then objCommon.SetconnectionSQL()
        If Common.IPADD <> "" AndAlso objCommon.connSQL IsNot Nothing AndAlso objCommon.connSQL.State = ConnectionState.Open Then
            picServer.Image = My.Resources.servertopc2
            lblStatus.Text = "Update server reached: " & Common.IPADD & "."
        Else
            lblStatus.Text = "The update server could not be reached."
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnNext_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.MouseEnter
        btnNext.BackgroundImage = My.Resources.next_h
    End Sub

    Private Sub btnNext_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.MouseLeave
        btnNext.BackgroundImage = My.Resources._next
    End Sub

    Private Sub btnCancel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.MouseEnter
        btnCancel.BackgroundImage = My.Resources.cancel_h
    End Sub

    Private Sub btnCancel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.MouseLeave
        btnCancel.BackgroundImage = My.Resources.cancel
    End Sub
End Class
