<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserCreate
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserCreate))
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblConfirmPwd = New System.Windows.Forms.Label
        Me.lblPwd = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtConfirmPwd = New System.Windows.Forms.TextBox
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.pbxOK = New System.Windows.Forms.PictureBox
        Me.pbxCancel = New System.Windows.Forms.PictureBox
        Me.EntryTheme1 = New Skinner.EntryTheme
        Me.dgvRestrictionLevel = New System.Windows.Forms.DataGridView
        Me.rbtnRestrictionLevel = New System.Windows.Forms.RadioButton
        Me.dgvExistingProfile = New System.Windows.Forms.DataGridView
        Me.rbtnExistingProfile = New System.Windows.Forms.RadioButton
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvRestrictionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvExistingProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblUserName.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(83, 38)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(84, 18)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "* User Name"
        '
        'lblConfirmPwd
        '
        Me.lblConfirmPwd.AutoSize = True
        Me.lblConfirmPwd.BackColor = System.Drawing.Color.Transparent
        Me.lblConfirmPwd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblConfirmPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmPwd.ForeColor = System.Drawing.Color.Black
        Me.lblConfirmPwd.Location = New System.Drawing.Point(83, 92)
        Me.lblConfirmPwd.Name = "lblConfirmPwd"
        Me.lblConfirmPwd.Size = New System.Drawing.Size(119, 18)
        Me.lblConfirmPwd.TabIndex = 1
        Me.lblConfirmPwd.Text = "Confirm Password"
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.BackColor = System.Drawing.Color.Transparent
        Me.lblPwd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPwd.ForeColor = System.Drawing.Color.Black
        Me.lblPwd.Location = New System.Drawing.Point(83, 65)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(66, 18)
        Me.lblPwd.TabIndex = 2
        Me.lblPwd.Text = "Password"
        '
        'txtUserName
        '
        Me.txtUserName.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.ForeColor = System.Drawing.Color.Black
        Me.txtUserName.Location = New System.Drawing.Point(208, 36)
        Me.txtUserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUserName.MaxLength = 20
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ShortcutsEnabled = False
        Me.txtUserName.Size = New System.Drawing.Size(200, 23)
        Me.txtUserName.TabIndex = 0
        '
        'txtConfirmPwd
        '
        Me.txtConfirmPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirmPwd.ForeColor = System.Drawing.Color.Black
        Me.txtConfirmPwd.Location = New System.Drawing.Point(208, 89)
        Me.txtConfirmPwd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConfirmPwd.MaxLength = 14
        Me.txtConfirmPwd.Name = "txtConfirmPwd"
        Me.txtConfirmPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPwd.ShortcutsEnabled = False
        Me.txtConfirmPwd.Size = New System.Drawing.Size(200, 23)
        Me.txtConfirmPwd.TabIndex = 2
        Me.txtConfirmPwd.UseSystemPasswordChar = True
        '
        'txtPwd
        '
        Me.txtPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.ForeColor = System.Drawing.Color.Black
        Me.txtPwd.Location = New System.Drawing.Point(208, 62)
        Me.txtPwd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPwd.MaxLength = 14
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.ShortcutsEnabled = False
        Me.txtPwd.Size = New System.Drawing.Size(200, 23)
        Me.txtPwd.TabIndex = 1
        Me.txtPwd.UseSystemPasswordChar = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.Maroon
        Me.btnCancel.Location = New System.Drawing.Point(143, 450)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 28)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnOk
        '
        Me.btnOk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.Maroon
        Me.btnOk.Location = New System.Drawing.Point(22, 451)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(99, 28)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        Me.btnOk.Visible = False
        '
        'pbxOK
        '
        Me.pbxOK.Image = My.Resources.Resources.options
        Me.pbxOK.Location = New System.Drawing.Point(248, 448)
        Me.pbxOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxOK.Name = "pbxOK"
        Me.pbxOK.Size = New System.Drawing.Size(130, 33)
        Me.pbxOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxOK.TabIndex = 9
        Me.pbxOK.TabStop = False
        '
        'pbxCancel
        '
        Me.pbxCancel.Image = My.Resources.Resources.cancel
        Me.pbxCancel.Location = New System.Drawing.Point(388, 448)
        Me.pbxCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxCancel.Name = "pbxCancel"
        Me.pbxCancel.Size = New System.Drawing.Size(130, 33)
        Me.pbxCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxCancel.TabIndex = 9
        Me.pbxCancel.TabStop = False
        '
        'EntryTheme1
        '
        Me.EntryTheme1.AutoSize = True
        Me.EntryTheme1.BackColor = System.Drawing.Color.Transparent
        Me.EntryTheme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntryTheme1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EntryTheme1.ForeColor = System.Drawing.Color.SteelBlue
        Me.EntryTheme1.Location = New System.Drawing.Point(0, 0)
        Me.EntryTheme1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.EntryTheme1.Name = "EntryTheme1"
        Me.EntryTheme1.Size = New System.Drawing.Size(530, 500)
        Me.EntryTheme1.TabIndex = 8
        Me.EntryTheme1.ToolTipText = Nothing
        Me.EntryTheme1.ToolTipTitle = Nothing
        '
        'dgvRestrictionLevel
        '
        Me.dgvRestrictionLevel.AllowUserToAddRows = False
        Me.dgvRestrictionLevel.AllowUserToDeleteRows = False
        Me.dgvRestrictionLevel.AllowUserToResizeColumns = False
        Me.dgvRestrictionLevel.AllowUserToResizeRows = False
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvRestrictionLevel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvRestrictionLevel.BackgroundColor = System.Drawing.Color.White
        Me.dgvRestrictionLevel.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRestrictionLevel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvRestrictionLevel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRestrictionLevel.GridColor = System.Drawing.Color.White
        Me.dgvRestrictionLevel.Location = New System.Drawing.Point(46, 138)
        Me.dgvRestrictionLevel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvRestrictionLevel.MultiSelect = False
        Me.dgvRestrictionLevel.Name = "dgvRestrictionLevel"
        Me.dgvRestrictionLevel.ReadOnly = True
        Me.dgvRestrictionLevel.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvRestrictionLevel.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvRestrictionLevel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvRestrictionLevel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRestrictionLevel.Size = New System.Drawing.Size(444, 141)
        Me.dgvRestrictionLevel.TabIndex = 11
        Me.dgvRestrictionLevel.VirtualMode = True
        '
        'rbtnRestrictionLevel
        '
        Me.rbtnRestrictionLevel.AutoSize = True
        Me.rbtnRestrictionLevel.BackColor = System.Drawing.Color.White
        Me.rbtnRestrictionLevel.Checked = True
        Me.rbtnRestrictionLevel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnRestrictionLevel.ForeColor = System.Drawing.Color.Black
        Me.rbtnRestrictionLevel.Location = New System.Drawing.Point(47, 116)
        Me.rbtnRestrictionLevel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnRestrictionLevel.Name = "rbtnRestrictionLevel"
        Me.rbtnRestrictionLevel.Size = New System.Drawing.Size(291, 20)
        Me.rbtnRestrictionLevel.TabIndex = 12
        Me.rbtnRestrictionLevel.TabStop = True
        Me.rbtnRestrictionLevel.Text = "Create Profile based on pre-defined restriction level."
        Me.rbtnRestrictionLevel.UseVisualStyleBackColor = False
        '
        'dgvExistingProfile
        '
        Me.dgvExistingProfile.AllowUserToAddRows = False
        Me.dgvExistingProfile.AllowUserToDeleteRows = False
        Me.dgvExistingProfile.AllowUserToResizeColumns = False
        Me.dgvExistingProfile.AllowUserToResizeRows = False
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvExistingProfile.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvExistingProfile.BackgroundColor = System.Drawing.Color.White
        Me.dgvExistingProfile.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExistingProfile.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvExistingProfile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExistingProfile.GridColor = System.Drawing.Color.White
        Me.dgvExistingProfile.Location = New System.Drawing.Point(46, 300)
        Me.dgvExistingProfile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvExistingProfile.MultiSelect = False
        Me.dgvExistingProfile.Name = "dgvExistingProfile"
        Me.dgvExistingProfile.ReadOnly = True
        Me.dgvExistingProfile.RowHeadersVisible = False
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvExistingProfile.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvExistingProfile.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvExistingProfile.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExistingProfile.Size = New System.Drawing.Size(343, 133)
        Me.dgvExistingProfile.TabIndex = 11
        Me.dgvExistingProfile.VirtualMode = True
        '
        'rbtnExistingProfile
        '
        Me.rbtnExistingProfile.AutoSize = True
        Me.rbtnExistingProfile.BackColor = System.Drawing.Color.White
        Me.rbtnExistingProfile.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnExistingProfile.ForeColor = System.Drawing.Color.Black
        Me.rbtnExistingProfile.Location = New System.Drawing.Point(47, 280)
        Me.rbtnExistingProfile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnExistingProfile.Name = "rbtnExistingProfile"
        Me.rbtnExistingProfile.Size = New System.Drawing.Size(225, 20)
        Me.rbtnExistingProfile.TabIndex = 12
        Me.rbtnExistingProfile.Text = "Create Profile based on existing profile."
        Me.rbtnExistingProfile.UseVisualStyleBackColor = False
        '
        'frmUserCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(530, 500)
        Me.Controls.Add(Me.dgvExistingProfile)
        Me.Controls.Add(Me.rbtnExistingProfile)
        Me.Controls.Add(Me.rbtnRestrictionLevel)
        Me.Controls.Add(Me.dgvRestrictionLevel)
        Me.Controls.Add(Me.pbxCancel)
        Me.Controls.Add(Me.pbxOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtPwd)
        Me.Controls.Add(Me.txtConfirmPwd)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblPwd)
        Me.Controls.Add(Me.lblConfirmPwd)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.EntryTheme1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserCreate"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Windows User Account"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvRestrictionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvExistingProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblConfirmPwd As System.Windows.Forms.Label
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirmPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents EntryTheme1 As Skinner.EntryTheme
    Friend WithEvents pbxOK As System.Windows.Forms.PictureBox
    Friend WithEvents pbxCancel As System.Windows.Forms.PictureBox
    Friend WithEvents dgvRestrictionLevel As System.Windows.Forms.DataGridView
    Friend WithEvents rbtnRestrictionLevel As System.Windows.Forms.RadioButton
    Friend WithEvents dgvExistingProfile As System.Windows.Forms.DataGridView
    Friend WithEvents rbtnExistingProfile As System.Windows.Forms.RadioButton


End Class
