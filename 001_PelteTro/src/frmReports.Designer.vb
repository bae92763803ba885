<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Me.Theme1 = New Skinner.Theme
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pbxRemoveReport = New System.Windows.Forms.PictureBox
        Me.pbxAddReport = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnCreateReport = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpEmailSettings = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dgvScheduledReports = New System.Windows.Forms.DataGridView
        Me.cmsGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiViewReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiRemoveScheduledReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.pbxRemoveReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxAddReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.grpEmailSettings.SuspendLayout()
        CType(Me.dgvScheduledReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsGrid.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Theme1.TabIndex = 0
        Me.Theme1.ToolTipText = Nothing
        Me.Theme1.ToolTipTitle = Nothing
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = My.Resources.bodyright
        Me.Panel1.Controls.Add(Me.pbxRemoveReport)
        Me.Panel1.Controls.Add(Me.pbxAddReport)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.grpEmailSettings)
        Me.Panel1.Controls.Add(Me.dgvScheduledReports)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(156, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(517, 341)
        Me.Panel1.TabIndex = 1
        '
        'pbxRemoveReport
        '
        Me.pbxRemoveReport.Image = My.Resources.removereport
        Me.pbxRemoveReport.Location = New System.Drawing.Point(278, 102)
        Me.pbxRemoveReport.Name = "pbxRemoveReport"
        Me.pbxRemoveReport.Size = New System.Drawing.Size(227, 33)
        Me.pbxRemoveReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxRemoveReport.TabIndex = 18
        Me.pbxRemoveReport.TabStop = False
        '
        'pbxAddReport
        '
        Me.pbxAddReport.Image = My.Resources.add_report
        Me.pbxAddReport.Location = New System.Drawing.Point(12, 102)
        Me.pbxAddReport.Name = "pbxAddReport"
        Me.pbxAddReport.Size = New System.Drawing.Size(205, 33)
        Me.pbxAddReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxAddReport.TabIndex = 19
        Me.pbxAddReport.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnCreateReport)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(206, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(299, 67)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Create and Run a Report"
        '
        'btnCreateReport
        '
        Me.btnCreateReport.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnCreateReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCreateReport.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateReport.Location = New System.Drawing.Point(130, 25)
        Me.btnCreateReport.Name = "btnCreateReport"
        Me.btnCreateReport.Size = New System.Drawing.Size(152, 26)
        Me.btnCreateReport.TabIndex = 13
        Me.btnCreateReport.Text = "Create Ad-Hoc Report"
        Me.btnCreateReport.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(24, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "To view instantly."
        '
        'grpEmailSettings
        '
        Me.grpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.grpEmailSettings.Controls.Add(Me.Label3)
        Me.grpEmailSettings.Controls.Add(Me.Label2)
        Me.grpEmailSettings.ForeColor = System.Drawing.Color.Black
        Me.grpEmailSettings.Location = New System.Drawing.Point(16, 206)
        Me.grpEmailSettings.Name = "grpEmailSettings"
        Me.grpEmailSettings.Size = New System.Drawing.Size(317, 118)
        Me.grpEmailSettings.TabIndex = 16
        Me.grpEmailSettings.TabStop = False
        Me.grpEmailSettings.Text = "Email Settings"
        Me.grpEmailSettings.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(21, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(286, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Setup your e-mail at the 'E-mail Settings' tab in Options."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(21, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Your scheduled reports will be sent to:"
        '
        'dgvScheduledReports
        '
        Me.dgvScheduledReports.AllowUserToAddRows = False
        Me.dgvScheduledReports.AllowUserToDeleteRows = False
        Me.dgvScheduledReports.AllowUserToResizeColumns = False
        Me.dgvScheduledReports.AllowUserToResizeRows = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvScheduledReports.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvScheduledReports.BackgroundColor = System.Drawing.Color.White
        Me.dgvScheduledReports.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvScheduledReports.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvScheduledReports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvScheduledReports.ContextMenuStrip = Me.cmsGrid
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvScheduledReports.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvScheduledReports.Location = New System.Drawing.Point(12, 169)
        Me.dgvScheduledReports.MultiSelect = False
        Me.dgvScheduledReports.Name = "dgvScheduledReports"
        Me.dgvScheduledReports.ReadOnly = True
        Me.dgvScheduledReports.RowHeadersVisible = False
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvScheduledReports.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvScheduledReports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvScheduledReports.Size = New System.Drawing.Size(493, 157)
        Me.dgvScheduledReports.TabIndex = 15
        Me.dgvScheduledReports.VirtualMode = True
        '
        'cmsGrid
        '
        Me.cmsGrid.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiViewReport, Me.ToolStripSeparator1, Me.tsmiRemoveScheduledReport, Me.ToolStripSeparator2})
        Me.cmsGrid.Name = "ContextMenuStrip1"
        Me.cmsGrid.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.cmsGrid.Size = New System.Drawing.Size(210, 60)
        '
        'tsmiViewReport
        '
        Me.tsmiViewReport.Image = My.Resources.tsmi_reports
        Me.tsmiViewReport.Name = "tsmiViewReport"
        Me.tsmiViewReport.Size = New System.Drawing.Size(209, 22)
        Me.tsmiViewReport.Text = "View Scheduled Report"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(206, 6)
        '
        'tsmiRemoveScheduledReport
        '
        Me.tsmiRemoveScheduledReport.Image = My.Resources.tsmi_reports
        Me.tsmiRemoveScheduledReport.Name = "tsmiRemoveScheduledReport"
        Me.tsmiRemoveScheduledReport.Size = New System.Drawing.Size(209, 22)
        Me.tsmiRemoveScheduledReport.Text = "Remove Scheduled Report"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(206, 6)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 18)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Scheduled Reports"
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(683, 408)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Theme1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reports"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbxRemoveReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxAddReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpEmailSettings.ResumeLayout(False)
        Me.grpEmailSettings.PerformLayout()
        CType(Me.dgvScheduledReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Theme1 As Skinner.Theme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbxRemoveReport As System.Windows.Forms.PictureBox
    Friend WithEvents pbxAddReport As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreateReport As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpEmailSettings As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvScheduledReports As System.Windows.Forms.DataGridView
    Friend WithEvents cmsGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiViewReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRemoveScheduledReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
