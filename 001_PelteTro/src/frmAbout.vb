''' <summary>
''' The about box: product, version, copyright, company and description from the assembly
''' information.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = "About " & .Title
            lblProductName.Text = .ProductName
            lblVersion.Text = "Version " & .Version.ToString
            lblCopyright.Text = .Copyright
            lblCompanyName.Text = .CompanyName
            txtDescription.Text = .Description
        End With
    End Sub

End Class
