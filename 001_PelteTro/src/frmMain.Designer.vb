<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Theme1 = New Skinner.Theme
        Me.niPCS = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pbxHelp = New System.Windows.Forms.PictureBox
        Me.pbxSupport = New System.Windows.Forms.PictureBox
        Me.pbxOptions = New System.Windows.Forms.PictureBox
        Me.pbxReport = New System.Windows.Forms.PictureBox
        Me.pbxHome = New System.Windows.Forms.PictureBox
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.pbxHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxSupport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxHome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'Theme1
        '
        Me.Theme1.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Theme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Theme1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Theme1.Location = New System.Drawing.Point(0, 0)
        Me.Theme1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Theme1.Name = "Theme1"
        Me.Theme1.Size = New System.Drawing.Size(683, 408)
        Me.Theme1.TabIndex = 9
        '
        'niPCS
        '
        Me.niPCS.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.niPCS.BalloonTipText = "Parental Control System"
        Me.niPCS.BalloonTipTitle = "PCS"
        Me.niPCS.ContextMenuStrip = Me.ContextMenuStrip1
        Me.niPCS.Icon = CType(resources.GetObject("niPCS.Icon"), System.Drawing.Icon)
        Me.niPCS.Text = "Parental Control System"
        Me.niPCS.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.tsmiSettings, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(124, 70)
        '
        'pbxHelp
        '
        Me.pbxHelp.Image = My.Resources.Resources.help
        Me.pbxHelp.Location = New System.Drawing.Point(18, 357)
        Me.pbxHelp.Name = "pbxHelp"
        Me.pbxHelp.Size = New System.Drawing.Size(130, 33)
        Me.pbxHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxHelp.TabIndex = 14
        Me.pbxHelp.TabStop = False
        '
        'pbxSupport
        '
        Me.pbxSupport.Image = My.Resources.Resources.support
        Me.pbxSupport.Location = New System.Drawing.Point(18, 318)
        Me.pbxSupport.Name = "pbxSupport"
        Me.pbxSupport.Size = New System.Drawing.Size(130, 33)
        Me.pbxSupport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxSupport.TabIndex = 13
        Me.pbxSupport.TabStop = False
        '
        'pbxOptions
        '
        Me.pbxOptions.Image = My.Resources.Resources.options
        Me.pbxOptions.Location = New System.Drawing.Point(18, 142)
        Me.pbxOptions.Name = "pbxOptions"
        Me.pbxOptions.Size = New System.Drawing.Size(130, 33)
        Me.pbxOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxOptions.TabIndex = 12
        Me.pbxOptions.TabStop = False
        '
        'pbxReport
        '
        Me.pbxReport.Image = My.Resources.Resources.reports
        Me.pbxReport.Location = New System.Drawing.Point(18, 103)
        Me.pbxReport.Name = "pbxReport"
        Me.pbxReport.Size = New System.Drawing.Size(130, 33)
        Me.pbxReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxReport.TabIndex = 11
        Me.pbxReport.TabStop = False
        '
        'pbxHome
        '
        Me.pbxHome.Image = My.Resources.Resources.home
        Me.pbxHome.Location = New System.Drawing.Point(18, 64)
        Me.pbxHome.Name = "pbxHome"
        Me.pbxHome.Size = New System.Drawing.Size(130, 33)
        Me.pbxHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxHome.TabIndex = 10
        Me.pbxHome.TabStop = False
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = My.Resources.Resources.Book
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'tsmiSettings
        '
        Me.tsmiSettings.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsmiSettings.Image = My.Resources.Resources.Tools
        Me.tsmiSettings.Name = "tsmiSettings"
        Me.tsmiSettings.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSettings.Text = "Settings"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources._Stop
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(683, 408)
        Me.Controls.Add(Me.pbxHelp)
        Me.Controls.Add(Me.pbxSupport)
        Me.Controls.Add(Me.pbxOptions)
        Me.Controls.Add(Me.pbxReport)
        Me.Controls.Add(Me.pbxHome)
        Me.Controls.Add(Me.Theme1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parental Control System"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.pbxHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxSupport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Theme1 As Skinner.Theme
    Friend WithEvents pbxHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pbxSupport As System.Windows.Forms.PictureBox
    Friend WithEvents pbxOptions As System.Windows.Forms.PictureBox
    Friend WithEvents pbxReport As System.Windows.Forms.PictureBox
    Friend WithEvents pbxHome As System.Windows.Forms.PictureBox
    Friend WithEvents niPCS As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
