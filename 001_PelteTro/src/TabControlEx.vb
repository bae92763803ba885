''' <summary>
''' Tab control whose pages can be switched off one by one (frmEditUser.AdjustTabs): a disabled page cannot
''' be selected and, with DrawMode OwnerDrawFixed, its tab caption is drawn greyed.
''' </summary>
Public Class TabControlEx
    Inherits TabControl

    ''' <summary>Enables the page when bEnable is True, disables it otherwise.</summary>
    Public Shared Sub DisablePage(ByVal page As TabPage, ByVal bEnable As Boolean)
        page.Enabled = bEnable
        If page.Parent IsNot Nothing Then page.Parent.Invalidate()
    End Sub

    Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
        If e.TabPage IsNot Nothing AndAlso Not e.TabPage.Enabled Then e.Cancel = True
        MyBase.OnSelecting(e)
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        Dim page As TabPage = TabPages(e.Index)
        e.Graphics.FillRectangle(SystemBrushes.Control, e.Bounds)
        TextRenderer.DrawText(e.Graphics, page.Text, Font, e.Bounds, If(page.Enabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        MyBase.OnDrawItem(e)
    End Sub
End Class
