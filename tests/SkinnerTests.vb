Imports System.Reflection
Imports Xunit

Public Class SkinnerTests
    ' Clicking the skin's close button closes the form hosting it only while reg_close is True
    ' (001 frmLockOutUser.vb:249); a form that leaves it False stays open.
    <Fact>
    Public Sub CloseButtonClosesHostOnlyWhileRegCloseIsSet()
        Dim onClick As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using f As New Form(), skin As New Skinner.EntryTheme()
            f.Controls.Add(skin)
            f.Show()
            onClick.Invoke(skin.pbxClose, {EventArgs.Empty})
            Assert.True(f.Visible)
            skin.reg_close = True
            onClick.Invoke(skin.pbxClose, {EventArgs.Empty})
            Assert.True(f.IsDisposed)
        End Using
    End Sub
End Class
