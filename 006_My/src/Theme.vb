Namespace Skinner

    ''' <summary>
    ''' The skin of the main windows (frmMain, frmReports, frmSupport): docked over a borderless form, it
    ''' draws the window frame from Skinner's images and carries the close, minimize and help buttons.
    ''' </summary>
    Public Class Theme
        Inherits UserControl

        Public WithEvents pbxClose As New PictureBox With {.Tag = "close"}
        Public WithEvents pbxMinimize As New PictureBox With {.Tag = "minimize"}
        Public WithEvents pbxShowHelp As New PictureBox With {.Tag = "help"}
        ''' <summary>When True, clicking pbxClose closes the form that hosts the skin.</summary>
        Public reg_close As Boolean

        Private ReadOnly tipHelp As New ToolTip With {.IsBalloon = True}
        Private Shared ReadOnly images As New Dictionary(Of String, Image)

        Public Sub New()
            DoubleBuffered = True
            For Each pbx As PictureBox In {pbxClose, pbxMinimize, pbxShowHelp}
                pbx.SizeMode = PictureBoxSizeMode.StretchImage
                pbx.Anchor = AnchorStyles.Top Or AnchorStyles.Right
                pbx.Image = Img(CStr(pbx.Tag))
                Controls.Add(pbx)
            Next
            pbxClose.Bounds = New Rectangle(Width - 47, -1, 42, 24)
            pbxMinimize.Bounds = New Rectangle(Width - 89, -1, 42, 24)
            pbxShowHelp.Bounds = New Rectangle(Width - 26, 28, 20, 20)
        End Sub

        ''' <summary>The help text shown in a balloon while the mouse rests on pbxShowHelp.</summary>
        Public Property ToolTipText() As String
            Get
                Return tipHelp.GetToolTip(pbxShowHelp)
            End Get
            Set(ByVal value As String)
                tipHelp.SetToolTip(pbxShowHelp, value)
            End Set
        End Property

        Public Property ToolTipTitle() As String
            Get
                Return tipHelp.ToolTipTitle
            End Get
            Set(ByVal value As String)
                tipHelp.ToolTipTitle = value
            End Set
        End Property

        Protected Shared Function Img(ByVal name As String) As Image
            If Not images.ContainsKey(name) Then images(name) = CType(My.Resources.ResourceManager.GetObject(name), Image)
            Return images(name)
        End Function

        Protected Shared Sub Draw(ByVal g As Graphics, ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            g.DrawImage(Img(name), x, y, w, h)
        End Sub

        ''' <summary>Title band with the logo, a left menu panel and the content area, inside thin borders.</summary>
        Protected Overridable Sub DrawFrame(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer)
            Draw(g, "top", 0, 0, w, 60)
            Draw(g, "logo", 10, 8, 140, 44)
            Draw(g, "left", 0, 60, 4, h - 72)
            Draw(g, "bodyleft", 4, 60, 162, h - 72)
            Draw(g, "bodyright", 166, 60, w - 170, h - 72)
            Draw(g, "right", w - 4, 60, 4, h - 72)
            Draw(g, "bottom", 0, h - 12, w, 12)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            DrawFrame(e.Graphics, Width, Height)
            MyBase.OnPaint(e)
        End Sub

        Private Sub Button_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbxClose.MouseEnter, pbxMinimize.MouseEnter, pbxShowHelp.MouseEnter
            sender.Image = Img(sender.Tag & "_h")
        End Sub

        Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbxClose.MouseLeave, pbxMinimize.MouseLeave, pbxShowHelp.MouseLeave
            sender.Image = Img(sender.Tag)
        End Sub

        Private Sub pbxClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbxClose.Click
            If reg_close Then ParentForm.Close()
        End Sub

        Private Sub pbxMinimize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbxMinimize.Click
            ParentForm.WindowState = FormWindowState.Minimized
        End Sub
    End Class

    ''' <summary>
    ''' The skin of the dialogs: a title bar with the icon and the form's text, borders, corners and a
    ''' plain body, with the same buttons as Theme.
    ''' </summary>
    Public Class EntryTheme
        Inherits Theme

        Protected Overrides Sub DrawFrame(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer)
            Draw(g, "ttlebar", 0, 0, w - 12, 26)
            Draw(g, "righttpcrnr", w - 12, 0, 12, 26)
            Draw(g, "topicon", 6, 5, 16, 16)
            Draw(g, "leftbrdr", 0, 26, 6, h - 32)
            Draw(g, "full", 6, 26, w - 12, h - 32)
            Draw(g, "rightbrdr", w - 6, 26, 6, h - 32)
            Draw(g, "leftdncrnr", 0, h - 6, 12, 6)
            Draw(g, "downbrdr", 12, h - 6, w - 24, 6)
            Draw(g, "rightdncrnr", w - 12, h - 6, 12, 6)
            If ParentForm IsNot Nothing Then TextRenderer.DrawText(g, ParentForm.Text, Font, New Point(26, 6), ForeColor)
        End Sub
    End Class
End Namespace
