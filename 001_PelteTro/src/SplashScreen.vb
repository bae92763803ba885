''' <summary>
''' The main form of the program (MyApplication.OnCreateMainForm). It shows the product name and
''' version for a moment, then opens the first window: frmCreateAdminPassword while no admin
''' password is stored in [setup] (first run), otherwise frmMain. The program ends when the main
''' form closes, so the splash only hides, and closes once the window it opened (and whatever
''' window that one leaves open, as frmCreateAdminPassword leaves Home) has closed.
''' </summary>
Public Class SplashScreen

    Private objCommon As New Common

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString(3)
        lblCompany.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub tmrSplash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        tmrSplash.Stop()
        Dim strPassword As String = ""
        Try
            Dim dtSetup As DataTable = objCommon.CreateDataTable("Select * From [Setup]", "Setup")
            If dtSetup.Rows.Count > 0 Then strPassword = Trim(dtSetup.Rows(0)("Password") & "")
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "tmrSplash_Tick", ex.Message)
        End Try

        Me.Hide()
        If strPassword = "" Then
            Follow(New frmCreateAdminPassword)
        Else
            Follow(New frmMain)
        End If
    End Sub

    Private Sub Follow(ByVal frm As Form)
        AddHandler frm.FormClosed, AddressOf Followed_FormClosed
        If Not frm.Visible Then frm.Show()
    End Sub

    Private Sub Followed_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        For Each frm As Form In Application.OpenForms
            If frm IsNot Me AndAlso frm IsNot sender AndAlso frm.Visible AndAlso frm.MdiParent Is Nothing Then
                Follow(frm)
                Exit Sub
            End If
        Next
        Me.Close()
    End Sub

End Class
