<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSuspendRestrictions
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
        Me.EntryTheme1 = New Skinner.EntryTheme()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.pbxCancel = New System.Windows.Forms.PictureBox()
        Me.pbxOK = New System.Windows.Forms.PictureBox()
        Me.lblComputerResMsg = New System.Windows.Forms.Label()
        Me.lblSuspend = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbRestrictedDays = New System.Windows.Forms.ComboBox()
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EntryTheme1
        '
        Me.EntryTheme1.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.EntryTheme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntryTheme1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EntryTheme1.Location = New System.Drawing.Point(0, 0)
        Me.EntryTheme1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EntryTheme1.Name = "EntryTheme1"
        Me.EntryTheme1.Size = New System.Drawing.Size(531, 327)
        Me.EntryTheme1.TabIndex = 0
        Me.EntryTheme1.ToolTipText = Nothing
        Me.EntryTheme1.ToolTipTitle = Nothing
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar1.Location = New System.Drawing.Point(12, 27)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowToday = False
        Me.MonthCalendar1.TabIndex = 1
        '
        'pbxCancel
        '
        Me.pbxCancel.Image = My.Resources.Resources.cancel
        Me.pbxCancel.Location = New System.Drawing.Point(279, 268)
        Me.pbxCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxCancel.Name = "pbxCancel"
        Me.pbxCancel.Size = New System.Drawing.Size(130, 33)
        Me.pbxCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxCancel.TabIndex = 11
        Me.pbxCancel.TabStop = False
        '
        'pbxOK
        '
        Me.pbxOK.Image = My.Resources.Resources.options
        Me.pbxOK.Location = New System.Drawing.Point(139, 268)
        Me.pbxOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxOK.Name = "pbxOK"
        Me.pbxOK.Size = New System.Drawing.Size(130, 33)
        Me.pbxOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxOK.TabIndex = 10
        Me.pbxOK.TabStop = False
        '
        'lblComputerResMsg
        '
        Me.lblComputerResMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblComputerResMsg.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerResMsg.ForeColor = System.Drawing.Color.Black
        Me.lblComputerResMsg.Location = New System.Drawing.Point(254, 42)
        Me.lblComputerResMsg.Name = "lblComputerResMsg"
        Me.lblComputerResMsg.Size = New System.Drawing.Size(232, 39)
        Me.lblComputerResMsg.TabIndex = 12
        Me.lblComputerResMsg.Text = "User computer restrictions will be suspended for "
        '
        'lblSuspend
        '
        Me.lblSuspend.BackColor = System.Drawing.Color.Transparent
        Me.lblSuspend.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSuspend.ForeColor = System.Drawing.Color.Black
        Me.lblSuspend.Location = New System.Drawing.Point(247, 182)
        Me.lblSuspend.Name = "lblSuspend"
        Me.lblSuspend.Size = New System.Drawing.Size(272, 36)
        Me.lblSuspend.TabIndex = 12
        Me.lblSuspend.Text = "Use this control to suspend all restrictions for User for the specified period."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 218)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(507, 49)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "To do this select a period from the drop down list, if you are unsure on how long" & _
            " you would like to suspend restrictions select 'forever'."
        '
        'cmbRestrictedDays
        '
        Me.cmbRestrictedDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRestrictedDays.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbRestrictedDays.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRestrictedDays.FormattingEnabled = True
        Me.cmbRestrictedDays.Items.AddRange(New Object() {"Never", "1 Day", "2 Days", "3 Days", "4 Days", "5 Days", "6 Days", "7 Days", "8 Days", "9 Days", "10 Days", "Forever"})
        Me.cmbRestrictedDays.Location = New System.Drawing.Point(253, 84)
        Me.cmbRestrictedDays.Name = "cmbRestrictedDays"
        Me.cmbRestrictedDays.Size = New System.Drawing.Size(127, 24)
        Me.cmbRestrictedDays.TabIndex = 17
        '
        'frmSuspendRestrictions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(531, 327)
        Me.Controls.Add(Me.cmbRestrictedDays)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSuspend)
        Me.Controls.Add(Me.lblComputerResMsg)
        Me.Controls.Add(Me.pbxCancel)
        Me.Controls.Add(Me.pbxOK)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.EntryTheme1)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSuspendRestrictions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Suspend Restrictions"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EntryTheme1 As Skinner.EntryTheme
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents pbxCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbxOK As System.Windows.Forms.PictureBox
    Friend WithEvents lblComputerResMsg As System.Windows.Forms.Label
    Friend WithEvents lblSuspend As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRestrictedDays As System.Windows.Forms.ComboBox

End Class
