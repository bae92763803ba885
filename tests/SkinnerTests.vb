Imports Xunit

Public Class SkinnerTests
    <Fact>
    Public Sub FormOpensUnderDisplay()
        Using f As New Form()
            f.Show()
            Assert.True(f.Visible)
        End Using
    End Sub
End Class
