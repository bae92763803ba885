<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Theme1 = New Skinner.Theme
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.dgvUsers = New System.Windows.Forms.DataGridView
        Me.pbxAddUser = New System.Windows.Forms.PictureBox
        Me.pbxEditUser = New System.Windows.Forms.PictureBox
        Me.pbxRemoveUser = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxAddUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxEditUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxRemoveUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Theme1
        '
        Me.Theme1.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Theme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Theme1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Theme1.Location = New System.Drawing.Point(0, 0)
        Me.Theme1.Name = "Theme1"
        Me.Theme1.Size = New System.Drawing.Size(683, 408)
        Me.Theme1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = My.Resources.bodyright
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.dgvUsers)
        Me.Panel1.Controls.Add(Me.pbxAddUser)
        Me.Panel1.Controls.Add(Me.pbxEditUser)
        Me.Panel1.Controls.Add(Me.pbxRemoveUser)
        Me.Panel1.Location = New System.Drawing.Point(156, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(517, 341)
        Me.Panel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "User Accounts"
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.BackgroundColor = System.Drawing.Color.White
        Me.dgvUsers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvUsers.Location = New System.Drawing.Point(12, 45)
        Me.dgvUsers.MultiSelect = False
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.ReadOnly = True
        Me.dgvUsers.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvUsers.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUsers.Size = New System.Drawing.Size(493, 230)
        Me.dgvUsers.TabIndex = 0
        '
        'pbxAddUser
        '
        Me.pbxAddUser.BackColor = System.Drawing.Color.SteelBlue
        Me.pbxAddUser.Image = My.Resources.adduser
        Me.pbxAddUser.Location = New System.Drawing.Point(12, 292)
        Me.pbxAddUser.Name = "pbxAddUser"
        Me.pbxAddUser.Size = New System.Drawing.Size(150, 33)
        Me.pbxAddUser.TabStop = False
        Me.pbxAddUser.Tag = "Add User"
        '
        'pbxEditUser
        '
        Me.pbxEditUser.BackColor = System.Drawing.Color.SteelBlue
        Me.pbxEditUser.Image = My.Resources.edituser
        Me.pbxEditUser.Location = New System.Drawing.Point(184, 292)
        Me.pbxEditUser.Name = "pbxEditUser"
        Me.pbxEditUser.Size = New System.Drawing.Size(150, 33)
        Me.pbxEditUser.TabStop = False
        Me.pbxEditUser.Tag = "Edit User"
        '
        'pbxRemoveUser
        '
        Me.pbxRemoveUser.BackColor = System.Drawing.Color.SteelBlue
        Me.pbxRemoveUser.Image = My.Resources.removeuser
        Me.pbxRemoveUser.Location = New System.Drawing.Point(355, 292)
        Me.pbxRemoveUser.Name = "pbxRemoveUser"
        Me.pbxRemoveUser.Size = New System.Drawing.Size(150, 33)
        Me.pbxRemoveUser.TabStop = False
        Me.pbxRemoveUser.Tag = "Remove User"
        '
        'frmUser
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
        Me.Name = "frmUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Home"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxAddUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxEditUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxRemoveUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Theme1 As Skinner.Theme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents pbxAddUser As System.Windows.Forms.PictureBox
    Friend WithEvents pbxEditUser As System.Windows.Forms.PictureBox
    Friend WithEvents pbxRemoveUser As System.Windows.Forms.PictureBox
End Class
