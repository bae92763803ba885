<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.Theme1 = New Skinner.Theme
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblInitialWarningTime = New System.Windows.Forms.Label
        Me.nudInitialWarningTime = New System.Windows.Forms.NumericUpDown
        Me.lblWarningIntervalTime = New System.Windows.Forms.Label
        Me.nudWarningIntervalTime = New System.Windows.Forms.NumericUpDown
        Me.chkWarningNotification = New System.Windows.Forms.CheckBox
        Me.pbxSave = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        CType(Me.nudInitialWarningTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWarningIntervalTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxSave, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Controls.Add(Me.lblInitialWarningTime)
        Me.Panel1.Controls.Add(Me.nudInitialWarningTime)
        Me.Panel1.Controls.Add(Me.lblWarningIntervalTime)
        Me.Panel1.Controls.Add(Me.nudWarningIntervalTime)
        Me.Panel1.Controls.Add(Me.chkWarningNotification)
        Me.Panel1.Controls.Add(Me.pbxSave)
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
        Me.Label1.Text = "Time Warnings"
        '
        'lblInitialWarningTime
        '
        Me.lblInitialWarningTime.AutoSize = True
        Me.lblInitialWarningTime.BackColor = System.Drawing.Color.Transparent
        Me.lblInitialWarningTime.Location = New System.Drawing.Point(16, 60)
        Me.lblInitialWarningTime.Name = "lblInitialWarningTime"
        Me.lblInitialWarningTime.Text = "Warn the user this many minutes before the time runs out:"
        '
        'nudInitialWarningTime
        '
        Me.nudInitialWarningTime.Location = New System.Drawing.Point(400, 58)
        Me.nudInitialWarningTime.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudInitialWarningTime.Name = "nudInitialWarningTime"
        Me.nudInitialWarningTime.Size = New System.Drawing.Size(70, 23)
        Me.nudInitialWarningTime.TabIndex = 0
        '
        'lblWarningIntervalTime
        '
        Me.lblWarningIntervalTime.AutoSize = True
        Me.lblWarningIntervalTime.BackColor = System.Drawing.Color.Transparent
        Me.lblWarningIntervalTime.Location = New System.Drawing.Point(16, 95)
        Me.lblWarningIntervalTime.Name = "lblWarningIntervalTime"
        Me.lblWarningIntervalTime.Text = "Repeat the warning every (minutes):"
        '
        'nudWarningIntervalTime
        '
        Me.nudWarningIntervalTime.DecimalPlaces = 1
        Me.nudWarningIntervalTime.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudWarningIntervalTime.Location = New System.Drawing.Point(400, 93)
        Me.nudWarningIntervalTime.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudWarningIntervalTime.Name = "nudWarningIntervalTime"
        Me.nudWarningIntervalTime.Size = New System.Drawing.Size(70, 23)
        Me.nudWarningIntervalTime.TabIndex = 1
        '
        'chkWarningNotification
        '
        Me.chkWarningNotification.AutoSize = True
        Me.chkWarningNotification.BackColor = System.Drawing.Color.Transparent
        Me.chkWarningNotification.Location = New System.Drawing.Point(19, 130)
        Me.chkWarningNotification.Name = "chkWarningNotification"
        Me.chkWarningNotification.TabIndex = 2
        Me.chkWarningNotification.Text = "Show the warning messages"
        Me.chkWarningNotification.UseVisualStyleBackColor = False
        '
        'pbxSave
        '
        Me.pbxSave.Image = My.Resources.options
        Me.pbxSave.Location = New System.Drawing.Point(340, 290)
        Me.pbxSave.Name = "pbxSave"
        Me.pbxSave.Size = New System.Drawing.Size(130, 33)
        Me.pbxSave.BackColor = System.Drawing.Color.SteelBlue
        Me.pbxSave.TabStop = False
        '
        'frmOptions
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
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudInitialWarningTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWarningIntervalTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Theme1 As Skinner.Theme
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInitialWarningTime As System.Windows.Forms.Label
    Friend WithEvents nudInitialWarningTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWarningIntervalTime As System.Windows.Forms.Label
    Friend WithEvents nudWarningIntervalTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkWarningNotification As System.Windows.Forms.CheckBox
    Friend WithEvents pbxSave As System.Windows.Forms.PictureBox
End Class
