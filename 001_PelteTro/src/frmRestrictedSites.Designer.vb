Imports Skinner
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestrictedSites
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.EntryTheme1 = New Skinner.EntryTheme
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblRestrictedListDesc = New System.Windows.Forms.Label
        Me.grpRestrictedList = New System.Windows.Forms.GroupBox
        Me.chkDisableRestricted = New System.Windows.Forms.CheckBox
        Me.btnRemoveSelected = New System.Windows.Forms.Button
        Me.dgvWebSites = New System.Windows.Forms.DataGridView
        Me.WebSites = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAddAddress = New System.Windows.Forms.Button
        Me.txtAddAddress = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpRestrictedList.SuspendLayout()
        CType(Me.dgvWebSites, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.EntryTheme1.Size = New System.Drawing.Size(413, 432)
        Me.EntryTheme1.TabIndex = 0
        Me.EntryTheme1.ToolTipText = Nothing
        Me.EntryTheme1.ToolTipTitle = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(211, 386)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 26)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(110, 386)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 26)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblRestrictedListDesc
        '
        Me.lblRestrictedListDesc.AutoSize = True
        Me.lblRestrictedListDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblRestrictedListDesc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRestrictedListDesc.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestrictedListDesc.ForeColor = System.Drawing.Color.Black
        Me.lblRestrictedListDesc.Location = New System.Drawing.Point(16, 62)
        Me.lblRestrictedListDesc.Name = "lblRestrictedListDesc"
        Me.lblRestrictedListDesc.Size = New System.Drawing.Size(380, 18)
        Me.lblRestrictedListDesc.TabIndex = 23
        Me.lblRestrictedListDesc.Text = "To restrict websites and their content please input the following"
        '
        'grpRestrictedList
        '
        Me.grpRestrictedList.BackColor = System.Drawing.Color.White
        Me.grpRestrictedList.Controls.Add(Me.chkDisableRestricted)
        Me.grpRestrictedList.Controls.Add(Me.btnRemoveSelected)
        Me.grpRestrictedList.Controls.Add(Me.dgvWebSites)
        Me.grpRestrictedList.Controls.Add(Me.btnAddAddress)
        Me.grpRestrictedList.Controls.Add(Me.txtAddAddress)
        Me.grpRestrictedList.ForeColor = System.Drawing.Color.Black
        Me.grpRestrictedList.Location = New System.Drawing.Point(30, 124)
        Me.grpRestrictedList.Name = "grpRestrictedList"
        Me.grpRestrictedList.Size = New System.Drawing.Size(351, 251)
        Me.grpRestrictedList.TabIndex = 24
        Me.grpRestrictedList.TabStop = False
        Me.grpRestrictedList.Text = "Restricted List"
        '
        'chkDisableRestricted
        '
        Me.chkDisableRestricted.AutoSize = True
        Me.chkDisableRestricted.BackColor = System.Drawing.Color.White
        Me.chkDisableRestricted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisableRestricted.Location = New System.Drawing.Point(211, 214)
        Me.chkDisableRestricted.Name = "chkDisableRestricted"
        Me.chkDisableRestricted.Size = New System.Drawing.Size(138, 19)
        Me.chkDisableRestricted.TabIndex = 3
        Me.chkDisableRestricted.Text = "Disable Restricted Lists"
        Me.chkDisableRestricted.ThreeState = False
        Me.chkDisableRestricted.UseCompatibleTextRendering = True
        Me.chkDisableRestricted.UseVisualStyleBackColor = False
        '
        'btnRemoveSelected
        '
        Me.btnRemoveSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemoveSelected.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveSelected.Location = New System.Drawing.Point(18, 210)
        Me.btnRemoveSelected.Name = "btnRemoveSelected"
        Me.btnRemoveSelected.Size = New System.Drawing.Size(121, 26)
        Me.btnRemoveSelected.TabIndex = 2
        Me.btnRemoveSelected.Text = "Remove Selected"
        Me.btnRemoveSelected.UseVisualStyleBackColor = True
        '
        'dgvWebSites
        '
        Me.dgvWebSites.AllowUserToAddRows = False
        Me.dgvWebSites.AllowUserToDeleteRows = False
        Me.dgvWebSites.AllowUserToResizeColumns = False
        Me.dgvWebSites.AllowUserToResizeRows = False
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvWebSites.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvWebSites.BackgroundColor = System.Drawing.Color.White
        Me.dgvWebSites.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvWebSites.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvWebSites.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWebSites.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.WebSites})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWebSites.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvWebSites.GridColor = System.Drawing.Color.White
        Me.dgvWebSites.Location = New System.Drawing.Point(18, 64)
        Me.dgvWebSites.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvWebSites.MultiSelect = False
        Me.dgvWebSites.Name = "dgvWebSites"
        Me.dgvWebSites.ReadOnly = True
        Me.dgvWebSites.RowHeadersVisible = False
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvWebSites.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvWebSites.RowTemplate.DividerHeight = 1
        Me.dgvWebSites.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvWebSites.Size = New System.Drawing.Size(313, 135)
        Me.dgvWebSites.TabIndex = 25
        Me.dgvWebSites.VirtualMode = True
        '
        'WebSites
        '
        Me.WebSites.HeaderText = "Web Sites"
        Me.WebSites.Name = "WebSites"
        Me.WebSites.ReadOnly = True
        Me.WebSites.Width = 310
        '
        'btnAddAddress
        '
        Me.btnAddAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddAddress.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddAddress.Location = New System.Drawing.Point(245, 29)
        Me.btnAddAddress.Name = "btnAddAddress"
        Me.btnAddAddress.Size = New System.Drawing.Size(86, 26)
        Me.btnAddAddress.TabIndex = 1
        Me.btnAddAddress.Text = "Add Address"
        Me.btnAddAddress.UseVisualStyleBackColor = True
        '
        'txtAddAddress
        '
        Me.txtAddAddress.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddAddress.ForeColor = System.Drawing.Color.Black
        Me.txtAddAddress.Location = New System.Drawing.Point(18, 29)
        Me.txtAddAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAddAddress.Name = "txtAddAddress"
        Me.txtAddAddress.Size = New System.Drawing.Size(220, 23)
        Me.txtAddAddress.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(69, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 18)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "myspace*"
        Me.Label1.Visible = False
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbl1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.Red
        Me.lbl1.Location = New System.Drawing.Point(56, 100)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(66, 18)
        Me.lbl1.TabIndex = 27
        Me.lbl1.Text = "*myspace*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(358, 18)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "To restrict www.mail.myspace.com or any variation of myspace"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(17, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 18)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Enter"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(30, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 18)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Enter"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(30, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(330, 18)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "To restrict any website that contains the word ""myspace"""
        Me.Label5.Visible = False
        '
        'frmRestrictedSites
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(413, 432)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.grpRestrictedList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRestrictedListDesc)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.EntryTheme1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmRestrictedSites"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restricted Sites"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.grpRestrictedList.ResumeLayout(False)
        Me.grpRestrictedList.PerformLayout()
        CType(Me.dgvWebSites, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EntryTheme1 As Skinner.EntryTheme
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblRestrictedListDesc As System.Windows.Forms.Label
    Friend WithEvents grpRestrictedList As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddAddress As System.Windows.Forms.Button
    Friend WithEvents txtAddAddress As System.Windows.Forms.TextBox
    Friend WithEvents dgvWebSites As System.Windows.Forms.DataGridView
    Friend WithEvents btnRemoveSelected As System.Windows.Forms.Button
    Friend WithEvents WebSites As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkDisableRestricted As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
