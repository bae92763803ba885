''' <summary>
''' Borderless MDI container whose background and TransparencyKey are both the same gray (121, 121,
''' 121), so any area painted in that exact color shows through to the desktop.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Counts up for the life of the form and is never decreased when children close, so after two
    ''' windows are closed the next one is still titled "Window 3".
    ''' </summary>
    Private m_ChildFormNumber As Integer = 0

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs)
        ' Create a new instance of the form.
        Dim ChildForm As New Form
        ' Make it a child of this MDI form before showing it.
        ChildForm.MdiParent = Me

        ' Increment before building the title so numbering starts at 1.
        m_ChildFormNumber += 1
        ChildForm.Text = "Window " & m_ChildFormNumber

        ChildForm.Show()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs)
        Dim OpenFileDialog As New OpenFileDialog
        ' Assign default location for directory
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Add file filters in the dialog
        OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        'if the user didn't cancel the dialog
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim saveFileDialog As New SaveFileDialog
        ' Assign default location for directory
        saveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Add file filters in the dialog
        saveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        ' if the user didn't cancel the dialog
        If saveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim fileName As String = saveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

#Region "Graphic Components Events"

    Private Sub pbxHome_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxHome.Paint
        ' The label is drawn on top of the image at every paint, so swapping the image on hover
        ' keeps the text. The text starts at (40, 8) of the box.
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Home", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxReport.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Reports", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOptions.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Options", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxSupport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxSupport.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Support", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxHelp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxHelp.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Help", fnt, br, 40, 8)
        End Using
    End Sub

    ''' <summary>
    ''' Home switches on MouseHover, so its highlight appears only once the pointer rests. The other
    ''' buttons switch on MouseEnter. Each highlight image is paired with a MouseLeave that puts the
    ''' normal image back.
    ''' </summary>
    Private Sub pbxHome_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHome.MouseHover
        pbxHome.Image = My.Resources.home_h
    End Sub

    Private Sub pbxHome_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHome.MouseLeave
        pbxHome.Image = My.Resources.home
    End Sub

    Private Sub pbxReport_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxReport.MouseLeave
        pbxReport.Image = My.Resources.reports
    End Sub

    Private Sub pbxReport_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxReport.MouseEnter
        pbxReport.Image = My.Resources.reports_h
    End Sub

    Private Sub pbxOptions_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOptions.MouseLeave
        pbxOptions.Image = My.Resources.options
    End Sub

    Private Sub pbxOptions_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOptions.MouseEnter
        pbxOptions.Image = My.Resources.options_h
    End Sub

    Private Sub pbxSupport_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxSupport.MouseEnter
        pbxSupport.Image = My.Resources.support_h
    End Sub

    Private Sub pbxSupport_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxSupport.MouseLeave
        pbxSupport.Image = My.Resources.support
    End Sub

    Private Sub pbxHelp_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHelp.MouseEnter
        pbxHelp.Image = My.Resources.help_h
    End Sub

    Private Sub pbxHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHelp.MouseLeave
        pbxHelp.Image = My.Resources.help
    End Sub

    ''' <summary>
    ''' Every click creates a new instance, so repeated clicks open several support windows inside
    ''' this form.
    ''' </summary>
    Private Sub pbxSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxSupport.Click
        Dim supportForm As frmSupport = New frmSupport
        ' Make it a child before showing it.
        supportForm.MdiParent = Me
        supportForm.Show()
    End Sub

    Private Sub pbxOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOptions.Click
        Dim optionsForm As frmOptions = New frmOptions
        optionsForm.MdiParent = Me
        optionsForm.Show()
    End Sub

    Private Sub pbxReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxReport.Click
        Dim reportsForm As frmReports = New frmReports
        reportsForm.MdiParent = Me
        reportsForm.Show()
    End Sub

#End Region

#Region "Notify Ipo Events"

    ''' <summary>
    ''' The skin is docked over the whole form, above the MDI client; it goes under it so the windows
    ''' opened inside (Home, Reports, Options, Support) show, with the menu buttons and the skin's
    ''' minimize and help buttons, lifted onto the form at their places, still on top.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each pbx As PictureBox In {Theme1.pbxMinimize, Theme1.pbxShowHelp}
            Controls.Add(pbx)
            pbx.BringToFront()
        Next
        Theme1.SendToBack()
    End Sub

    Private Sub tsmiSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSettings.Click

    End Sub

    ''' <summary>
    ''' Brings the form back after it has been hidden. The tray icon is visible from design time, so
    ''' this stays reachable while the form is hidden.
    ''' </summary>
    Private Sub niPCS_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles niPCS.DoubleClick
        Me.Show()
    End Sub

    ''' <summary>
    ''' Application.Exit closes every open form, MDI children included; End then ends the process,
    ''' as an open dialog's own loop takes the quit request and the main loop would wait on.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        GC.Collect()
        niPCS.Dispose()
        Application.Exit()
        End
    End Sub

    ''' <summary>
    ''' Like Support, each click opens another frmUser child rather than reusing an open one.
    ''' </summary>
    Private Sub pbxHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHome.Click
        Dim userForm As frmUser = New frmUser
        ' Make it a child before showing it.
        userForm.MdiParent = Me
        userForm.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Uses the default instance modally, so this form cannot be used until the about box
        ' closes.
        frmAbout.ShowDialog()
    End Sub


#End Region

End Class
