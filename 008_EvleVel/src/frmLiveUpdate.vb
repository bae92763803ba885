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
    Friend WithEvents pbxNext As New PictureBox With {.Image = My.Resources._next, .Bounds = New Rectangle(226, 214, 76, 28), .SizeMode = PictureBoxSizeMode.StretchImage, .Cursor = Cursors.Hand}
    Friend WithEvents pbxCancel As New PictureBox With {.Image = My.Resources.cancel, .Bounds = New Rectangle(310, 214, 76, 28), .SizeMode = PictureBoxSizeMode.StretchImage, .Cursor = Cursors.Hand}

    Public Sub New()
        Text = "Live Update"
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 256)
        Controls.AddRange({picSurfing, picServer, lblStatus, pbxNext, pbxCancel, EntryTheme1})
    End Sub

    Private Sub pbxNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbxNext.Click
        lblStatus.Text = "Looking for an update server..."
        lblStatus.Refresh()
        objCommon.GetconnectionString()
        objCommon.SetconnectionSQL()
        If objCommon.connSQL IsNot Nothing AndAlso objCommon.connSQL.State = ConnectionState.Open Then
            picServer.Image = My.Resources.servertopc2
            lblStatus.Text = "Update server reached: " & Common.IPADD & "."
        Else
            lblStatus.Text = "The update server could not be reached."
        End If
    End Sub

    Private Sub pbxCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbxCancel.Click
        Close()
    End Sub

    Private Sub pbxNext_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbxNext.MouseEnter
        pbxNext.Image = My.Resources.next_h
    End Sub

    Private Sub pbxNext_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbxNext.MouseLeave
        pbxNext.Image = My.Resources._next
    End Sub

    Private Sub pbxCancel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbxCancel.MouseEnter
        pbxCancel.Image = My.Resources.cancel_h
    End Sub

    Private Sub pbxCancel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbxCancel.MouseLeave
        pbxCancel.Image = My.Resources.cancel
    End Sub
End Class
