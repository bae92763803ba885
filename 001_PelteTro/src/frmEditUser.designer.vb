Partial Class frmEditUser
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditUser))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pbxCancel = New System.Windows.Forms.PictureBox()
        Me.pbxOK = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbxComputerRestrict = New System.Windows.Forms.PictureBox()
        Me.pbxComputerAllowAll = New System.Windows.Forms.PictureBox()
        Me.pbxInternetRestrict = New System.Windows.Forms.PictureBox()
        Me.pbxInternetAllowAll = New System.Windows.Forms.PictureBox()
        Me.imglstProgramAccess = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrProgramAccess = New System.Windows.Forms.Timer(Me.components)
        Me.EntryTheme1 = New Skinner.EntryTheme()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.tcRestrictionInternet = New PelteTro.TabControlEx()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GrbWindowsPassword = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblConfirmPwd = New System.Windows.Forms.Label()
        Me.txtConfirmPwd = New System.Windows.Forms.TextBox()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.dgvRestrictionLevel = New System.Windows.Forms.DataGridView()
        Me.btnLockoutUser = New System.Windows.Forms.Button()
        Me.btnSuspendRestrictions = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbtnRestrictionLevel = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.pbxComputerReset = New System.Windows.Forms.PictureBox()
        Me.c1flexClassicRestrictionComputer = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.rbtnComputerPerWeek = New System.Windows.Forms.RadioButton()
        Me.rbtnComputerPerDay = New System.Windows.Forms.RadioButton()
        Me.cmbComputerHours = New System.Windows.Forms.ComboBox()
        Me.pbxComputerNoon = New System.Windows.Forms.PictureBox()
        Me.pbxComputerMidnight2 = New System.Windows.Forms.PictureBox()
        Me.pbxComputerMidnight1 = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.c1flexClassicRestrictionInternetUsage = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pbxInternetReset = New System.Windows.Forms.PictureBox()
        Me.rbtnInternetPerWeek = New System.Windows.Forms.RadioButton()
        Me.rbtnInternetPerDay = New System.Windows.Forms.RadioButton()
        Me.cmbInternetHours = New System.Windows.Forms.ComboBox()
        Me.pbxInternetNoon = New System.Windows.Forms.PictureBox()
        Me.pbxInternetMidnight2 = New System.Windows.Forms.PictureBox()
        Me.pbxInternetMidnight1 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnAddProgram = New System.Windows.Forms.Button()
        Me.btnRestrictAll = New System.Windows.Forms.Button()
        Me.btnAllowAll = New System.Windows.Forms.Button()
        Me.trvProgramList = New System.Windows.Forms.TreeView()
        Me.lblPartiallyRestricted = New System.Windows.Forms.Label()
        Me.pbxPartiallyRestricted = New System.Windows.Forms.PictureBox()
        Me.lblTimeScheduleRestricted = New System.Windows.Forms.Label()
        Me.pbxTimeScheduleRestricted = New System.Windows.Forms.PictureBox()
        Me.lblFullyRestricted = New System.Windows.Forms.Label()
        Me.pbxFullyRestricted = New System.Windows.Forms.PictureBox()
        Me.lblFullyAllowed = New System.Windows.Forms.Label()
        Me.pbxFullyAllowed = New System.Windows.Forms.PictureBox()
        Me.lblLegend = New System.Windows.Forms.Label()
        Me.pbProgramList = New System.Windows.Forms.ProgressBar()
        Me.rbtnLockDownComputer = New System.Windows.Forms.RadioButton()
        Me.rbtnAllowProgramAccess = New System.Windows.Forms.RadioButton()
        Me.lblProgInstallationDetails = New System.Windows.Forms.Label()
        Me.lblProgramInstallation = New System.Windows.Forms.Label()
        Me.lblProgramUsageDetails = New System.Windows.Forms.Label()
        Me.lblProgramUsage = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkBlockWebSearch = New System.Windows.Forms.CheckBox()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.BtnRestrictedSites = New System.Windows.Forms.Button()
        Me.BtnTrustedSites = New System.Windows.Forms.Button()
        Me.ChkRestricted = New System.Windows.Forms.CheckBox()
        Me.LblWersiteCategorieDesc = New System.Windows.Forms.Label()
        Me.LblWersiteCategorie = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkEnableSafeSearch = New System.Windows.Forms.CheckBox()
        Me.LblFilteringOptions = New System.Windows.Forms.Label()
        Me.LblRestrictedWebContent = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.chklstWindowsPolicy = New System.Windows.Forms.CheckedListBox()
        Me.ChkDisableBrowsing = New System.Windows.Forms.CheckBox()
        Me.ChkPreventReplacing = New System.Windows.Forms.CheckBox()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.dgvAdvanced = New System.Windows.Forms.DataGridView()
        Me.PolicyDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lblwindowstext = New System.Windows.Forms.Label()
        Me.LblWindows = New System.Windows.Forms.Label()
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxComputerRestrict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxComputerAllowAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetRestrict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetAllowAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcRestrictionInternet.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GrbWindowsPassword.SuspendLayout()
        CType(Me.dgvRestrictionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.pbxComputerReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c1flexClassicRestrictionComputer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxComputerNoon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxComputerMidnight2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxComputerMidnight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.c1flexClassicRestrictionInternetUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetNoon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetMidnight2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxInternetMidnight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.pbxPartiallyRestricted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxTimeScheduleRestricted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFullyRestricted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFullyAllowed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.dgvAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxCancel
        '
        Me.pbxCancel.Image = Global.PelteTro.My.Resources.Resources.cancel
        Me.pbxCancel.Location = New System.Drawing.Point(455, 474)
        Me.pbxCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxCancel.Name = "pbxCancel"
        Me.pbxCancel.Size = New System.Drawing.Size(130, 33)
        Me.pbxCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxCancel.TabIndex = 11
        Me.pbxCancel.TabStop = False
        '
        'pbxOK
        '
        Me.pbxOK.Image = Global.PelteTro.My.Resources.Resources.options
        Me.pbxOK.Location = New System.Drawing.Point(315, 474)
        Me.pbxOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxOK.Name = "pbxOK"
        Me.pbxOK.Size = New System.Drawing.Size(130, 33)
        Me.pbxOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxOK.TabIndex = 10
        Me.pbxOK.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Computer Restrictions"
        '
        'pbxComputerRestrict
        '
        Me.pbxComputerRestrict.Image = Global.PelteTro.My.Resources.Resources.restrict
        Me.pbxComputerRestrict.Location = New System.Drawing.Point(216, 362)
        Me.pbxComputerRestrict.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxComputerRestrict.Name = "pbxComputerRestrict"
        Me.pbxComputerRestrict.Size = New System.Drawing.Size(130, 33)
        Me.pbxComputerRestrict.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerRestrict.TabIndex = 20
        Me.pbxComputerRestrict.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxComputerRestrict, "Restrict all time slots within the selected row.")
        '
        'pbxComputerAllowAll
        '
        Me.pbxComputerAllowAll.Image = Global.PelteTro.My.Resources.Resources.allow
        Me.pbxComputerAllowAll.Location = New System.Drawing.Point(76, 362)
        Me.pbxComputerAllowAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxComputerAllowAll.Name = "pbxComputerAllowAll"
        Me.pbxComputerAllowAll.Size = New System.Drawing.Size(130, 33)
        Me.pbxComputerAllowAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerAllowAll.TabIndex = 19
        Me.pbxComputerAllowAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxComputerAllowAll, "Allow all time slots within the selected row.")
        '
        'pbxInternetRestrict
        '
        Me.pbxInternetRestrict.Image = Global.PelteTro.My.Resources.Resources.restrict
        Me.pbxInternetRestrict.Location = New System.Drawing.Point(216, 362)
        Me.pbxInternetRestrict.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxInternetRestrict.Name = "pbxInternetRestrict"
        Me.pbxInternetRestrict.Size = New System.Drawing.Size(130, 33)
        Me.pbxInternetRestrict.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetRestrict.TabIndex = 34
        Me.pbxInternetRestrict.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxInternetRestrict, "Restrict all time slots within the selected row.")
        '
        'pbxInternetAllowAll
        '
        Me.pbxInternetAllowAll.Image = Global.PelteTro.My.Resources.Resources.allow
        Me.pbxInternetAllowAll.Location = New System.Drawing.Point(76, 362)
        Me.pbxInternetAllowAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxInternetAllowAll.Name = "pbxInternetAllowAll"
        Me.pbxInternetAllowAll.Size = New System.Drawing.Size(130, 33)
        Me.pbxInternetAllowAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetAllowAll.TabIndex = 32
        Me.pbxInternetAllowAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxInternetAllowAll, "Allow all time slots within the selected row.")
        '
        'imglstProgramAccess
        '
        Me.imglstProgramAccess.ImageStream = CType(resources.GetObject("imglstProgramAccess.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstProgramAccess.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstProgramAccess.Images.SetKeyName(0, "icon.gif")
        Me.imglstProgramAccess.Images.SetKeyName(1, "FullyAllowed.JPG")
        Me.imglstProgramAccess.Images.SetKeyName(2, "FullyRestricted.JPG")
        Me.imglstProgramAccess.Images.SetKeyName(3, "TimeScheduleRestricted.JPG")
        Me.imglstProgramAccess.Images.SetKeyName(4, "PartiallyRestricted.JPG")
        '
        'tmrProgramAccess
        '
        Me.tmrProgramAccess.Interval = 1000
        '
        'EntryTheme1
        '
        Me.EntryTheme1.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.EntryTheme1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntryTheme1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EntryTheme1.Location = New System.Drawing.Point(0, 0)
        Me.EntryTheme1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EntryTheme1.Name = "EntryTheme1"
        Me.EntryTheme1.Size = New System.Drawing.Size(595, 521)
        Me.EntryTheme1.TabIndex = 0
        Me.EntryTheme1.ToolTipText = Nothing
        Me.EntryTheme1.ToolTipTitle = Nothing
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'tcRestrictionInternet
        '
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage1)
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage2)
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage3)
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage4)
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage5)
        Me.tcRestrictionInternet.Controls.Add(Me.TabPage6)
        Me.tcRestrictionInternet.HotTrack = True
        Me.tcRestrictionInternet.Location = New System.Drawing.Point(11, 34)
        Me.tcRestrictionInternet.Name = "tcRestrictionInternet"
        Me.tcRestrictionInternet.SelectedIndex = 0
        Me.tcRestrictionInternet.Size = New System.Drawing.Size(576, 438)
        Me.tcRestrictionInternet.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tcRestrictionInternet.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.GrbWindowsPassword)
        Me.TabPage1.Controls.Add(Me.dgvRestrictionLevel)
        Me.TabPage1.Controls.Add(Me.btnLockoutUser)
        Me.TabPage1.Controls.Add(Me.btnSuspendRestrictions)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.rbtnRestrictionLevel)
        Me.TabPage1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(568, 409)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "User Account"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GrbWindowsPassword
        '
        Me.GrbWindowsPassword.Controls.Add(Me.Label2)
        Me.GrbWindowsPassword.Controls.Add(Me.lblConfirmPwd)
        Me.GrbWindowsPassword.Controls.Add(Me.txtConfirmPwd)
        Me.GrbWindowsPassword.Controls.Add(Me.txtPwd)
        Me.GrbWindowsPassword.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GrbWindowsPassword.ForeColor = System.Drawing.Color.Black
        Me.GrbWindowsPassword.Location = New System.Drawing.Point(23, 16)
        Me.GrbWindowsPassword.Name = "GrbWindowsPassword"
        Me.GrbWindowsPassword.Size = New System.Drawing.Size(502, 84)
        Me.GrbWindowsPassword.TabIndex = 14
        Me.GrbWindowsPassword.TabStop = False
        Me.GrbWindowsPassword.Text = "Change Windows Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Password"
        '
        'lblConfirmPwd
        '
        Me.lblConfirmPwd.AutoSize = True
        Me.lblConfirmPwd.BackColor = System.Drawing.Color.Transparent
        Me.lblConfirmPwd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblConfirmPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmPwd.ForeColor = System.Drawing.Color.Black
        Me.lblConfirmPwd.Location = New System.Drawing.Point(6, 56)
        Me.lblConfirmPwd.Name = "lblConfirmPwd"
        Me.lblConfirmPwd.Size = New System.Drawing.Size(108, 18)
        Me.lblConfirmPwd.TabIndex = 3
        Me.lblConfirmPwd.Text = "Confirm Password"
        '
        'txtConfirmPwd
        '
        Me.txtConfirmPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirmPwd.ForeColor = System.Drawing.Color.Black
        Me.txtConfirmPwd.Location = New System.Drawing.Point(130, 53)
        Me.txtConfirmPwd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConfirmPwd.Name = "txtConfirmPwd"
        Me.txtConfirmPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPwd.Size = New System.Drawing.Size(175, 23)
        Me.txtConfirmPwd.TabIndex = 1
        Me.txtConfirmPwd.UseSystemPasswordChar = True
        '
        'txtPwd
        '
        Me.txtPwd.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.ForeColor = System.Drawing.Color.Black
        Me.txtPwd.Location = New System.Drawing.Point(130, 26)
        Me.txtPwd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(175, 23)
        Me.txtPwd.TabIndex = 0
        Me.txtPwd.UseSystemPasswordChar = True
        '
        'dgvRestrictionLevel
        '
        Me.dgvRestrictionLevel.AllowUserToAddRows = False
        Me.dgvRestrictionLevel.AllowUserToDeleteRows = False
        Me.dgvRestrictionLevel.AllowUserToResizeColumns = False
        Me.dgvRestrictionLevel.AllowUserToResizeRows = False
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvRestrictionLevel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvRestrictionLevel.BackgroundColor = System.Drawing.Color.White
        Me.dgvRestrictionLevel.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRestrictionLevel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvRestrictionLevel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvRestrictionLevel.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvRestrictionLevel.GridColor = System.Drawing.Color.White
        Me.dgvRestrictionLevel.Location = New System.Drawing.Point(21, 183)
        Me.dgvRestrictionLevel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvRestrictionLevel.MultiSelect = False
        Me.dgvRestrictionLevel.Name = "dgvRestrictionLevel"
        Me.dgvRestrictionLevel.ReadOnly = True
        Me.dgvRestrictionLevel.RowHeadersVisible = False
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvRestrictionLevel.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvRestrictionLevel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvRestrictionLevel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRestrictionLevel.Size = New System.Drawing.Size(504, 209)
        Me.dgvRestrictionLevel.TabIndex = 12
        Me.dgvRestrictionLevel.VirtualMode = True
        '
        'btnLockoutUser
        '
        Me.btnLockoutUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLockoutUser.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLockoutUser.Location = New System.Drawing.Point(343, 140)
        Me.btnLockoutUser.Name = "btnLockoutUser"
        Me.btnLockoutUser.Size = New System.Drawing.Size(182, 30)
        Me.btnLockoutUser.TabIndex = 3
        Me.btnLockoutUser.Text = "Lock out User..."
        Me.btnLockoutUser.UseVisualStyleBackColor = True
        '
        'btnSuspendRestrictions
        '
        Me.btnSuspendRestrictions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSuspendRestrictions.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSuspendRestrictions.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.btnSuspendRestrictions.Location = New System.Drawing.Point(343, 105)
        Me.btnSuspendRestrictions.Name = "btnSuspendRestrictions"
        Me.btnSuspendRestrictions.Size = New System.Drawing.Size(182, 30)
        Me.btnSuspendRestrictions.TabIndex = 2
        Me.btnSuspendRestrictions.Text = "Suspend Restrictions..."
        Me.btnSuspendRestrictions.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(20, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 18)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "User Type"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(106, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(219, 18)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Temporary User Account Restrictions"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(437, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Login"
        Me.Label1.Visible = False
        '
        'rbtnRestrictionLevel
        '
        Me.rbtnRestrictionLevel.AutoSize = True
        Me.rbtnRestrictionLevel.BackColor = System.Drawing.Color.White
        Me.rbtnRestrictionLevel.Checked = True
        Me.rbtnRestrictionLevel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnRestrictionLevel.ForeColor = System.Drawing.Color.Black
        Me.rbtnRestrictionLevel.Location = New System.Drawing.Point(139, 194)
        Me.rbtnRestrictionLevel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnRestrictionLevel.Name = "rbtnRestrictionLevel"
        Me.rbtnRestrictionLevel.Size = New System.Drawing.Size(291, 20)
        Me.rbtnRestrictionLevel.TabIndex = 13
        Me.rbtnRestrictionLevel.TabStop = True
        Me.rbtnRestrictionLevel.Text = "Create Profile based on pre-defined restriction level."
        Me.rbtnRestrictionLevel.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.Label87)
        Me.TabPage2.Controls.Add(Me.Label86)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.pbxComputerReset)
        Me.TabPage2.Controls.Add(Me.pbxComputerRestrict)
        Me.TabPage2.Controls.Add(Me.pbxComputerAllowAll)
        Me.TabPage2.Controls.Add(Me.c1flexClassicRestrictionComputer)
        Me.TabPage2.Controls.Add(Me.rbtnComputerPerWeek)
        Me.TabPage2.Controls.Add(Me.rbtnComputerPerDay)
        Me.TabPage2.Controls.Add(Me.cmbComputerHours)
        Me.TabPage2.Controls.Add(Me.pbxComputerNoon)
        Me.TabPage2.Controls.Add(Me.pbxComputerMidnight2)
        Me.TabPage2.Controls.Add(Me.pbxComputerMidnight1)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.Label69)
        Me.TabPage2.Controls.Add(Me.Label68)
        Me.TabPage2.Controls.Add(Me.Label67)
        Me.TabPage2.Controls.Add(Me.Label66)
        Me.TabPage2.Controls.Add(Me.Label65)
        Me.TabPage2.Controls.Add(Me.Label64)
        Me.TabPage2.Controls.Add(Me.Label63)
        Me.TabPage2.Controls.Add(Me.Label62)
        Me.TabPage2.Controls.Add(Me.Label61)
        Me.TabPage2.Controls.Add(Me.Label60)
        Me.TabPage2.Controls.Add(Me.Label59)
        Me.TabPage2.Controls.Add(Me.Label58)
        Me.TabPage2.Controls.Add(Me.Label57)
        Me.TabPage2.Controls.Add(Me.Label56)
        Me.TabPage2.Controls.Add(Me.Label55)
        Me.TabPage2.Controls.Add(Me.Label54)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(568, 409)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Computer Access"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.LawnGreen
        Me.TextBox2.Location = New System.Drawing.Point(23, 144)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(27, 20)
        Me.TextBox2.TabIndex = 30
        Me.TextBox2.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(23, 118)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(27, 20)
        Me.TextBox1.TabIndex = 29
        Me.TextBox1.TabStop = False
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(65, 144)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(82, 16)
        Me.Label87.TabIndex = 28
        Me.Label87.Text = "Allowed Time"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(65, 118)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(93, 16)
        Me.Label86.TabIndex = 27
        Me.Label86.Text = "Restricted Time"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label33.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label33.Location = New System.Drawing.Point(481, 185)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 16)
        Me.Label33.TabIndex = 24
        Me.Label33.Text = "9pm"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label34.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label34.Location = New System.Drawing.Point(435, 185)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(28, 16)
        Me.Label34.TabIndex = 25
        Me.Label34.Text = "6pm"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label35.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label35.Location = New System.Drawing.Point(388, 185)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(28, 16)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "3pm"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbxComputerReset
        '
        Me.pbxComputerReset.Image = Global.PelteTro.My.Resources.Resources.reset
        Me.pbxComputerReset.Location = New System.Drawing.Point(357, 362)
        Me.pbxComputerReset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxComputerReset.Name = "pbxComputerReset"
        Me.pbxComputerReset.Size = New System.Drawing.Size(130, 33)
        Me.pbxComputerReset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerReset.TabIndex = 20
        Me.pbxComputerReset.TabStop = False
        '
        'c1flexClassicRestrictionComputer
        '
        Me.c1flexClassicRestrictionComputer.AllowBigSelection = False
        Me.c1flexClassicRestrictionComputer.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both
        Me.c1flexClassicRestrictionComputer.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeColumns
        Me.c1flexClassicRestrictionComputer.AutoGenerateColumns = False
        Me.c1flexClassicRestrictionComputer.AutoResize = False
        Me.c1flexClassicRestrictionComputer.BackColor = System.Drawing.Color.Gray
        Me.c1flexClassicRestrictionComputer.BackColorAlternate = System.Drawing.Color.Gray
        Me.c1flexClassicRestrictionComputer.BackColorBkg = System.Drawing.Color.White
        Me.c1flexClassicRestrictionComputer.BackColorSel = System.Drawing.Color.Gainsboro
        Me.c1flexClassicRestrictionComputer.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.c1flexClassicRestrictionComputer.Cols = 49
        Me.c1flexClassicRestrictionComputer.ColumnInfo = "49,1,0,0,0,85,Columns:"
        Me.c1flexClassicRestrictionComputer.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.c1flexClassicRestrictionComputer.Ellipsis = C1.Win.C1FlexGrid.Classic.EllipsisSettings.flexEllipsisEnd
        Me.c1flexClassicRestrictionComputer.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortAndMove
        Me.c1flexClassicRestrictionComputer.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.c1flexClassicRestrictionComputer.GridColorFixed = System.Drawing.Color.Black
        Me.c1flexClassicRestrictionComputer.GridLinesFixed = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlat
        Me.c1flexClassicRestrictionComputer.Location = New System.Drawing.Point(23, 210)
        Me.c1flexClassicRestrictionComputer.Name = "c1flexClassicRestrictionComputer"
        Me.c1flexClassicRestrictionComputer.NodeClosedPicture = Nothing
        Me.c1flexClassicRestrictionComputer.NodeOpenPicture = Nothing
        Me.c1flexClassicRestrictionComputer.OutlineCol = -1
        Me.c1flexClassicRestrictionComputer.Rows = 8
        Me.c1flexClassicRestrictionComputer.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.c1flexClassicRestrictionComputer.SheetBorder = System.Drawing.Color.Black
        Me.c1flexClassicRestrictionComputer.ShowSort = False
        Me.c1flexClassicRestrictionComputer.Size = New System.Drawing.Size(526, 138)
        Me.c1flexClassicRestrictionComputer.StyleInfo = resources.GetString("c1flexClassicRestrictionComputer.StyleInfo")
        Me.c1flexClassicRestrictionComputer.TabIndex = 18
        Me.c1flexClassicRestrictionComputer.TreeColor = System.Drawing.Color.DarkGray
        '
        'rbtnComputerPerWeek
        '
        Me.rbtnComputerPerWeek.AutoSize = True
        Me.rbtnComputerPerWeek.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnComputerPerWeek.Location = New System.Drawing.Point(25, 81)
        Me.rbtnComputerPerWeek.Name = "rbtnComputerPerWeek"
        Me.rbtnComputerPerWeek.Size = New System.Drawing.Size(62, 20)
        Me.rbtnComputerPerWeek.TabIndex = 17
        Me.rbtnComputerPerWeek.Text = "Weekly"
        Me.rbtnComputerPerWeek.UseVisualStyleBackColor = True
        '
        'rbtnComputerPerDay
        '
        Me.rbtnComputerPerDay.AutoSize = True
        Me.rbtnComputerPerDay.Checked = True
        Me.rbtnComputerPerDay.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnComputerPerDay.Location = New System.Drawing.Point(25, 62)
        Me.rbtnComputerPerDay.Name = "rbtnComputerPerDay"
        Me.rbtnComputerPerDay.Size = New System.Drawing.Size(50, 20)
        Me.rbtnComputerPerDay.TabIndex = 17
        Me.rbtnComputerPerDay.TabStop = True
        Me.rbtnComputerPerDay.Text = "Daily"
        Me.rbtnComputerPerDay.UseVisualStyleBackColor = True
        '
        'cmbComputerHours
        '
        Me.cmbComputerHours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComputerHours.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbComputerHours.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbComputerHours.FormattingEnabled = True
        Me.cmbComputerHours.Location = New System.Drawing.Point(93, 70)
        Me.cmbComputerHours.Name = "cmbComputerHours"
        Me.cmbComputerHours.Size = New System.Drawing.Size(127, 24)
        Me.cmbComputerHours.TabIndex = 16
        '
        'pbxComputerNoon
        '
        Me.pbxComputerNoon.Image = Global.PelteTro.My.Resources.Resources.Noon
        Me.pbxComputerNoon.Location = New System.Drawing.Point(336, 164)
        Me.pbxComputerNoon.Name = "pbxComputerNoon"
        Me.pbxComputerNoon.Size = New System.Drawing.Size(26, 21)
        Me.pbxComputerNoon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerNoon.TabIndex = 9
        Me.pbxComputerNoon.TabStop = False
        '
        'pbxComputerMidnight2
        '
        Me.pbxComputerMidnight2.Image = Global.PelteTro.My.Resources.Resources.MidNight
        Me.pbxComputerMidnight2.Location = New System.Drawing.Point(535, 165)
        Me.pbxComputerMidnight2.Name = "pbxComputerMidnight2"
        Me.pbxComputerMidnight2.Size = New System.Drawing.Size(19, 20)
        Me.pbxComputerMidnight2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerMidnight2.TabIndex = 9
        Me.pbxComputerMidnight2.TabStop = False
        '
        'pbxComputerMidnight1
        '
        Me.pbxComputerMidnight1.Image = Global.PelteTro.My.Resources.Resources.MidNight
        Me.pbxComputerMidnight1.Location = New System.Drawing.Point(155, 165)
        Me.pbxComputerMidnight1.Name = "pbxComputerMidnight1"
        Me.pbxComputerMidnight1.Size = New System.Drawing.Size(19, 20)
        Me.pbxComputerMidnight1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxComputerMidnight1.TabIndex = 9
        Me.pbxComputerMidnight1.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label18.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(335, 185)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 16)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Noon"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(512, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Midnight"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label31.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label31.Location = New System.Drawing.Point(291, 185)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(28, 16)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "9am"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label32.Location = New System.Drawing.Point(485, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(0, 16)
        Me.Label32.TabIndex = 8
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label29.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label29.Location = New System.Drawing.Point(244, 185)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(28, 16)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "6am"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label27.Location = New System.Drawing.Point(197, 185)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 16)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "3am"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label17.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label17.Location = New System.Drawing.Point(137, 185)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Midnight"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(22, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(236, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Indicate an hourly quota for computer usage."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(213, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(216, 16)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Indicate when the computer can be used."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(221, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(189, 18)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Schedule Computer Restrictions"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(334, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(211, 50)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "To set different time allotments daily, double-click on a day in a table below."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(22, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(157, 18)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Computer Time Allocation"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label36.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(494, 198)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(14, 16)
        Me.Label36.TabIndex = 22
        Me.Label36.Text = "|"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label37.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(446, 198)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 16)
        Me.Label37.TabIndex = 21
        Me.Label37.Text = "|"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label38.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(398, 198)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 16)
        Me.Label38.TabIndex = 23
        Me.Label38.Text = "|"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label30.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(302, 198)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(14, 16)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "|"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label28.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(254, 198)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(14, 16)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "|"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(350, 198)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 16)
        Me.Label25.TabIndex = 7
        Me.Label25.Text = "|"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label69.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Black
        Me.Label69.Location = New System.Drawing.Point(526, 202)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(14, 16)
        Me.Label69.TabIndex = 7
        Me.Label69.Text = "|"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label68.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Black
        Me.Label68.Location = New System.Drawing.Point(510, 202)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(14, 16)
        Me.Label68.TabIndex = 7
        Me.Label68.Text = "|"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label67.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(478, 202)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(14, 16)
        Me.Label67.TabIndex = 7
        Me.Label67.Text = "|"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label66.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Black
        Me.Label66.Location = New System.Drawing.Point(462, 202)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(14, 16)
        Me.Label66.TabIndex = 7
        Me.Label66.Text = "|"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label65.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(430, 202)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(14, 16)
        Me.Label65.TabIndex = 7
        Me.Label65.Text = "|"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label64.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Black
        Me.Label64.Location = New System.Drawing.Point(414, 202)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(14, 16)
        Me.Label64.TabIndex = 7
        Me.Label64.Text = "|"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label63.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(382, 202)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(14, 16)
        Me.Label63.TabIndex = 7
        Me.Label63.Text = "|"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label62.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(366, 202)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(14, 16)
        Me.Label62.TabIndex = 7
        Me.Label62.Text = "|"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label61.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(334, 202)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(14, 16)
        Me.Label61.TabIndex = 7
        Me.Label61.Text = "|"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label60.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(318, 202)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(14, 16)
        Me.Label60.TabIndex = 7
        Me.Label60.Text = "|"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label59.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(286, 202)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(14, 16)
        Me.Label59.TabIndex = 7
        Me.Label59.Text = "|"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label58.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(270, 202)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(14, 16)
        Me.Label58.TabIndex = 7
        Me.Label58.Text = "|"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label57.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Black
        Me.Label57.Location = New System.Drawing.Point(237, 202)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(14, 16)
        Me.Label57.TabIndex = 7
        Me.Label57.Text = "|"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label56.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Black
        Me.Label56.Location = New System.Drawing.Point(221, 202)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(14, 16)
        Me.Label56.TabIndex = 7
        Me.Label56.Text = "|"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label55.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(190, 202)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(14, 16)
        Me.Label55.TabIndex = 7
        Me.Label55.Text = "|"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label54.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(174, 202)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(14, 16)
        Me.Label54.TabIndex = 7
        Me.Label54.Text = "|"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label26.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(206, 198)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(14, 16)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "|"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label24.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(542, 199)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 16)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "|"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(158, 198)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 16)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "|"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Controls.Add(Me.Label88)
        Me.TabPage3.Controls.Add(Me.Label89)
        Me.TabPage3.Controls.Add(Me.c1flexClassicRestrictionInternetUsage)
        Me.TabPage3.Controls.Add(Me.pbxInternetReset)
        Me.TabPage3.Controls.Add(Me.pbxInternetRestrict)
        Me.TabPage3.Controls.Add(Me.pbxInternetAllowAll)
        Me.TabPage3.Controls.Add(Me.rbtnInternetPerWeek)
        Me.TabPage3.Controls.Add(Me.rbtnInternetPerDay)
        Me.TabPage3.Controls.Add(Me.cmbInternetHours)
        Me.TabPage3.Controls.Add(Me.pbxInternetNoon)
        Me.TabPage3.Controls.Add(Me.pbxInternetMidnight2)
        Me.TabPage3.Controls.Add(Me.pbxInternetMidnight1)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.Label39)
        Me.TabPage3.Controls.Add(Me.Label40)
        Me.TabPage3.Controls.Add(Me.Label41)
        Me.TabPage3.Controls.Add(Me.Label42)
        Me.TabPage3.Controls.Add(Me.Label43)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Label46)
        Me.TabPage3.Controls.Add(Me.Label47)
        Me.TabPage3.Controls.Add(Me.Label48)
        Me.TabPage3.Controls.Add(Me.Label49)
        Me.TabPage3.Controls.Add(Me.Label50)
        Me.TabPage3.Controls.Add(Me.Label51)
        Me.TabPage3.Controls.Add(Me.Label52)
        Me.TabPage3.Controls.Add(Me.Label53)
        Me.TabPage3.Controls.Add(Me.Label70)
        Me.TabPage3.Controls.Add(Me.Label71)
        Me.TabPage3.Controls.Add(Me.Label72)
        Me.TabPage3.Controls.Add(Me.Label73)
        Me.TabPage3.Controls.Add(Me.Label74)
        Me.TabPage3.Controls.Add(Me.Label75)
        Me.TabPage3.Controls.Add(Me.Label76)
        Me.TabPage3.Controls.Add(Me.Label77)
        Me.TabPage3.Controls.Add(Me.Label78)
        Me.TabPage3.Controls.Add(Me.Label79)
        Me.TabPage3.Controls.Add(Me.Label80)
        Me.TabPage3.Controls.Add(Me.Label81)
        Me.TabPage3.Controls.Add(Me.Label82)
        Me.TabPage3.Controls.Add(Me.Label83)
        Me.TabPage3.Controls.Add(Me.Label84)
        Me.TabPage3.Controls.Add(Me.Label85)
        Me.TabPage3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(568, 409)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Internet Access"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.LawnGreen
        Me.TextBox3.Location = New System.Drawing.Point(23, 144)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(27, 20)
        Me.TextBox3.TabIndex = 73
        Me.TextBox3.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.Red
        Me.TextBox4.Location = New System.Drawing.Point(23, 118)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(27, 20)
        Me.TextBox4.TabIndex = 72
        Me.TextBox4.TabStop = False
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(65, 144)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(82, 16)
        Me.Label88.TabIndex = 71
        Me.Label88.Text = "Allowed Time"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(65, 118)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(93, 16)
        Me.Label89.TabIndex = 70
        Me.Label89.Text = "Restricted Time"
        '
        'c1flexClassicRestrictionInternetUsage
        '
        Me.c1flexClassicRestrictionInternetUsage.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeColumns
        Me.c1flexClassicRestrictionInternetUsage.AutoGenerateColumns = False
        Me.c1flexClassicRestrictionInternetUsage.AutoResize = False
        Me.c1flexClassicRestrictionInternetUsage.BackColor = System.Drawing.Color.Gray
        Me.c1flexClassicRestrictionInternetUsage.BackColorAlternate = System.Drawing.Color.Gray
        Me.c1flexClassicRestrictionInternetUsage.BackColorBkg = System.Drawing.Color.White
        Me.c1flexClassicRestrictionInternetUsage.BackColorSel = System.Drawing.Color.Gainsboro
        Me.c1flexClassicRestrictionInternetUsage.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.c1flexClassicRestrictionInternetUsage.Cols = 49
        Me.c1flexClassicRestrictionInternetUsage.ColumnInfo = "49,1,0,0,0,85,Columns:"
        Me.c1flexClassicRestrictionInternetUsage.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.c1flexClassicRestrictionInternetUsage.Ellipsis = C1.Win.C1FlexGrid.Classic.EllipsisSettings.flexEllipsisEnd
        Me.c1flexClassicRestrictionInternetUsage.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortAndMove
        Me.c1flexClassicRestrictionInternetUsage.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.c1flexClassicRestrictionInternetUsage.GridColorFixed = System.Drawing.Color.Black
        Me.c1flexClassicRestrictionInternetUsage.GridLinesFixed = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlat
        Me.c1flexClassicRestrictionInternetUsage.Location = New System.Drawing.Point(23, 210)
        Me.c1flexClassicRestrictionInternetUsage.Name = "c1flexClassicRestrictionInternetUsage"
        Me.c1flexClassicRestrictionInternetUsage.NodeClosedPicture = Nothing
        Me.c1flexClassicRestrictionInternetUsage.NodeOpenPicture = Nothing
        Me.c1flexClassicRestrictionInternetUsage.OutlineCol = -1
        Me.c1flexClassicRestrictionInternetUsage.Rows = 8
        Me.c1flexClassicRestrictionInternetUsage.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.c1flexClassicRestrictionInternetUsage.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.c1flexClassicRestrictionInternetUsage.SheetBorder = System.Drawing.Color.Black
        Me.c1flexClassicRestrictionInternetUsage.ShowSort = False
        Me.c1flexClassicRestrictionInternetUsage.Size = New System.Drawing.Size(526, 138)
        Me.c1flexClassicRestrictionInternetUsage.StyleInfo = resources.GetString("c1flexClassicRestrictionInternetUsage.StyleInfo")
        Me.c1flexClassicRestrictionInternetUsage.TabIndex = 35
        Me.c1flexClassicRestrictionInternetUsage.TreeColor = System.Drawing.Color.DarkGray
        '
        'pbxInternetReset
        '
        Me.pbxInternetReset.Image = Global.PelteTro.My.Resources.Resources.reset
        Me.pbxInternetReset.Location = New System.Drawing.Point(357, 362)
        Me.pbxInternetReset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbxInternetReset.Name = "pbxInternetReset"
        Me.pbxInternetReset.Size = New System.Drawing.Size(130, 33)
        Me.pbxInternetReset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetReset.TabIndex = 33
        Me.pbxInternetReset.TabStop = False
        '
        'rbtnInternetPerWeek
        '
        Me.rbtnInternetPerWeek.AutoSize = True
        Me.rbtnInternetPerWeek.Checked = True
        Me.rbtnInternetPerWeek.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnInternetPerWeek.Location = New System.Drawing.Point(25, 81)
        Me.rbtnInternetPerWeek.Name = "rbtnInternetPerWeek"
        Me.rbtnInternetPerWeek.Size = New System.Drawing.Size(62, 20)
        Me.rbtnInternetPerWeek.TabIndex = 30
        Me.rbtnInternetPerWeek.TabStop = True
        Me.rbtnInternetPerWeek.Text = "Weekly"
        Me.rbtnInternetPerWeek.UseVisualStyleBackColor = True
        '
        'rbtnInternetPerDay
        '
        Me.rbtnInternetPerDay.AutoSize = True
        Me.rbtnInternetPerDay.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnInternetPerDay.Location = New System.Drawing.Point(25, 62)
        Me.rbtnInternetPerDay.Name = "rbtnInternetPerDay"
        Me.rbtnInternetPerDay.Size = New System.Drawing.Size(50, 20)
        Me.rbtnInternetPerDay.TabIndex = 31
        Me.rbtnInternetPerDay.Text = "Daily"
        Me.rbtnInternetPerDay.UseVisualStyleBackColor = True
        '
        'cmbInternetHours
        '
        Me.cmbInternetHours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInternetHours.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbInternetHours.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInternetHours.FormattingEnabled = True
        Me.cmbInternetHours.Location = New System.Drawing.Point(93, 70)
        Me.cmbInternetHours.Name = "cmbInternetHours"
        Me.cmbInternetHours.Size = New System.Drawing.Size(127, 24)
        Me.cmbInternetHours.TabIndex = 29
        '
        'pbxInternetNoon
        '
        Me.pbxInternetNoon.Image = Global.PelteTro.My.Resources.Resources.Noon
        Me.pbxInternetNoon.Location = New System.Drawing.Point(336, 164)
        Me.pbxInternetNoon.Name = "pbxInternetNoon"
        Me.pbxInternetNoon.Size = New System.Drawing.Size(26, 21)
        Me.pbxInternetNoon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetNoon.TabIndex = 26
        Me.pbxInternetNoon.TabStop = False
        '
        'pbxInternetMidnight2
        '
        Me.pbxInternetMidnight2.Image = Global.PelteTro.My.Resources.Resources.MidNight
        Me.pbxInternetMidnight2.Location = New System.Drawing.Point(535, 165)
        Me.pbxInternetMidnight2.Name = "pbxInternetMidnight2"
        Me.pbxInternetMidnight2.Size = New System.Drawing.Size(19, 20)
        Me.pbxInternetMidnight2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetMidnight2.TabIndex = 27
        Me.pbxInternetMidnight2.TabStop = False
        '
        'pbxInternetMidnight1
        '
        Me.pbxInternetMidnight1.Image = Global.PelteTro.My.Resources.Resources.MidNight
        Me.pbxInternetMidnight1.Location = New System.Drawing.Point(155, 165)
        Me.pbxInternetMidnight1.Name = "pbxInternetMidnight1"
        Me.pbxInternetMidnight1.Size = New System.Drawing.Size(19, 20)
        Me.pbxInternetMidnight1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxInternetMidnight1.TabIndex = 28
        Me.pbxInternetMidnight1.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(22, 38)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(230, 16)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Indicate an hourly quota for internet usage."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(213, 136)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(210, 16)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Indicate when the internet can be used."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label16.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(221, 118)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 18)
        Me.Label16.TabIndex = 24
        Me.Label16.Text = "Schedule Internet Restrictions"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label19.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(334, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(211, 50)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "To set different time allotments daily, double-click on a day in a table below."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label20.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(22, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(148, 18)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Internet Time Allocation"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label11.Location = New System.Drawing.Point(481, 185)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 16)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "9pm"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label12.Location = New System.Drawing.Point(435, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 16)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "6pm"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label13.Location = New System.Drawing.Point(388, 185)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 16)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "3pm"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label39.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(335, 185)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(36, 16)
        Me.Label39.TabIndex = 60
        Me.Label39.Text = "Noon"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label40.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(512, 185)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(53, 16)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = "Midnight"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label41.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label41.Location = New System.Drawing.Point(291, 185)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(28, 16)
        Me.Label41.TabIndex = 58
        Me.Label41.Text = "9am"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label42.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label42.Location = New System.Drawing.Point(244, 185)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(28, 16)
        Me.Label42.TabIndex = 59
        Me.Label42.Text = "6am"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label43.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label43.Location = New System.Drawing.Point(197, 185)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(28, 16)
        Me.Label43.TabIndex = 63
        Me.Label43.Text = "3am"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label44.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label44.Location = New System.Drawing.Point(137, 185)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 16)
        Me.Label44.TabIndex = 62
        Me.Label44.Text = "Midnight"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label45.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(494, 198)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(14, 16)
        Me.Label45.TabIndex = 65
        Me.Label45.Text = "|"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label46.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(446, 198)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(14, 16)
        Me.Label46.TabIndex = 64
        Me.Label46.Text = "|"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label47.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(398, 198)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(14, 16)
        Me.Label47.TabIndex = 66
        Me.Label47.Text = "|"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label48.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(302, 198)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(14, 16)
        Me.Label48.TabIndex = 53
        Me.Label48.Text = "|"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label49.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(254, 198)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(14, 16)
        Me.Label49.TabIndex = 55
        Me.Label49.Text = "|"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label50.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(350, 198)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(14, 16)
        Me.Label50.TabIndex = 57
        Me.Label50.Text = "|"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label51.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(526, 202)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(14, 16)
        Me.Label51.TabIndex = 56
        Me.Label51.Text = "|"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label52.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(510, 202)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(14, 16)
        Me.Label52.TabIndex = 54
        Me.Label52.Text = "|"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label53.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(478, 202)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(14, 16)
        Me.Label53.TabIndex = 41
        Me.Label53.Text = "|"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label70.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(462, 202)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(14, 16)
        Me.Label70.TabIndex = 40
        Me.Label70.Text = "|"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label71.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(430, 202)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(14, 16)
        Me.Label71.TabIndex = 43
        Me.Label71.Text = "|"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label72.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Black
        Me.Label72.Location = New System.Drawing.Point(414, 202)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(14, 16)
        Me.Label72.TabIndex = 42
        Me.Label72.Text = "|"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label73.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(382, 202)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(14, 16)
        Me.Label73.TabIndex = 37
        Me.Label73.Text = "|"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label74.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(366, 202)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(14, 16)
        Me.Label74.TabIndex = 36
        Me.Label74.Text = "|"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label75.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(334, 202)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(14, 16)
        Me.Label75.TabIndex = 39
        Me.Label75.Text = "|"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label76.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Black
        Me.Label76.Location = New System.Drawing.Point(318, 202)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(14, 16)
        Me.Label76.TabIndex = 38
        Me.Label76.Text = "|"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label77.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.Location = New System.Drawing.Point(286, 202)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(14, 16)
        Me.Label77.TabIndex = 49
        Me.Label77.Text = "|"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label78.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(270, 202)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(14, 16)
        Me.Label78.TabIndex = 48
        Me.Label78.Text = "|"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label79.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Black
        Me.Label79.Location = New System.Drawing.Point(237, 202)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(14, 16)
        Me.Label79.TabIndex = 51
        Me.Label79.Text = "|"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label80.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Black
        Me.Label80.Location = New System.Drawing.Point(221, 202)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(14, 16)
        Me.Label80.TabIndex = 50
        Me.Label80.Text = "|"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label81.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Black
        Me.Label81.Location = New System.Drawing.Point(190, 202)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(14, 16)
        Me.Label81.TabIndex = 45
        Me.Label81.Text = "|"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label82.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(174, 202)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(14, 16)
        Me.Label82.TabIndex = 44
        Me.Label82.Text = "|"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label83.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.Location = New System.Drawing.Point(206, 198)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(14, 16)
        Me.Label83.TabIndex = 47
        Me.Label83.Text = "|"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label84.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Black
        Me.Label84.Location = New System.Drawing.Point(542, 199)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(14, 16)
        Me.Label84.TabIndex = 46
        Me.Label84.Text = "|"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label85.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(158, 198)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(14, 16)
        Me.Label85.TabIndex = 52
        Me.Label85.Text = "|"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnAddProgram)
        Me.TabPage4.Controls.Add(Me.btnRestrictAll)
        Me.TabPage4.Controls.Add(Me.btnAllowAll)
        Me.TabPage4.Controls.Add(Me.trvProgramList)
        Me.TabPage4.Controls.Add(Me.lblPartiallyRestricted)
        Me.TabPage4.Controls.Add(Me.pbxPartiallyRestricted)
        Me.TabPage4.Controls.Add(Me.lblTimeScheduleRestricted)
        Me.TabPage4.Controls.Add(Me.pbxTimeScheduleRestricted)
        Me.TabPage4.Controls.Add(Me.lblFullyRestricted)
        Me.TabPage4.Controls.Add(Me.pbxFullyRestricted)
        Me.TabPage4.Controls.Add(Me.lblFullyAllowed)
        Me.TabPage4.Controls.Add(Me.pbxFullyAllowed)
        Me.TabPage4.Controls.Add(Me.lblLegend)
        Me.TabPage4.Controls.Add(Me.pbProgramList)
        Me.TabPage4.Controls.Add(Me.rbtnLockDownComputer)
        Me.TabPage4.Controls.Add(Me.rbtnAllowProgramAccess)
        Me.TabPage4.Controls.Add(Me.lblProgInstallationDetails)
        Me.TabPage4.Controls.Add(Me.lblProgramInstallation)
        Me.TabPage4.Controls.Add(Me.lblProgramUsageDetails)
        Me.TabPage4.Controls.Add(Me.lblProgramUsage)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(568, 409)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Program Access"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnAddProgram
        '
        Me.btnAddProgram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddProgram.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProgram.Location = New System.Drawing.Point(458, 372)
        Me.btnAddProgram.Name = "btnAddProgram"
        Me.btnAddProgram.Size = New System.Drawing.Size(100, 30)
        Me.btnAddProgram.TabIndex = 50
        Me.btnAddProgram.Text = "Add Program"
        Me.btnAddProgram.UseVisualStyleBackColor = True
        Me.btnAddProgram.Visible = False
        '
        'btnRestrictAll
        '
        Me.btnRestrictAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRestrictAll.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestrictAll.Location = New System.Drawing.Point(401, 373)
        Me.btnRestrictAll.Name = "btnRestrictAll"
        Me.btnRestrictAll.Size = New System.Drawing.Size(100, 30)
        Me.btnRestrictAll.TabIndex = 49
        Me.btnRestrictAll.Text = "Restrict All"
        Me.btnRestrictAll.UseVisualStyleBackColor = True
        '
        'btnAllowAll
        '
        Me.btnAllowAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAllowAll.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllowAll.Location = New System.Drawing.Point(281, 373)
        Me.btnAllowAll.Name = "btnAllowAll"
        Me.btnAllowAll.Size = New System.Drawing.Size(100, 30)
        Me.btnAllowAll.TabIndex = 48
        Me.btnAllowAll.Text = "Allow All"
        Me.btnAllowAll.UseVisualStyleBackColor = True
        '
        'trvProgramList
        '
        Me.trvProgramList.BackColor = System.Drawing.Color.White
        Me.trvProgramList.ImageIndex = 0
        Me.trvProgramList.ImageList = Me.imglstProgramAccess
        Me.trvProgramList.Location = New System.Drawing.Point(220, 20)
        Me.trvProgramList.Name = "trvProgramList"
        Me.trvProgramList.SelectedImageIndex = 0
        Me.trvProgramList.Size = New System.Drawing.Size(339, 347)
        Me.trvProgramList.TabIndex = 47
        '
        'lblPartiallyRestricted
        '
        Me.lblPartiallyRestricted.AutoSize = True
        Me.lblPartiallyRestricted.BackColor = System.Drawing.Color.Transparent
        Me.lblPartiallyRestricted.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPartiallyRestricted.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartiallyRestricted.ForeColor = System.Drawing.Color.Black
        Me.lblPartiallyRestricted.Location = New System.Drawing.Point(30, 350)
        Me.lblPartiallyRestricted.Name = "lblPartiallyRestricted"
        Me.lblPartiallyRestricted.Size = New System.Drawing.Size(114, 16)
        Me.lblPartiallyRestricted.TabIndex = 46
        Me.lblPartiallyRestricted.Text = "= Partially Restricted"
        '
        'pbxPartiallyRestricted
        '
        Me.pbxPartiallyRestricted.Image = Global.PelteTro.My.Resources.Resources.PartiallyRestricted
        Me.pbxPartiallyRestricted.Location = New System.Drawing.Point(10, 350)
        Me.pbxPartiallyRestricted.Name = "pbxPartiallyRestricted"
        Me.pbxPartiallyRestricted.Size = New System.Drawing.Size(17, 17)
        Me.pbxPartiallyRestricted.TabIndex = 45
        Me.pbxPartiallyRestricted.TabStop = False
        '
        'lblTimeScheduleRestricted
        '
        Me.lblTimeScheduleRestricted.AutoSize = True
        Me.lblTimeScheduleRestricted.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeScheduleRestricted.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTimeScheduleRestricted.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeScheduleRestricted.ForeColor = System.Drawing.Color.Black
        Me.lblTimeScheduleRestricted.Location = New System.Drawing.Point(30, 374)
        Me.lblTimeScheduleRestricted.Name = "lblTimeScheduleRestricted"
        Me.lblTimeScheduleRestricted.Size = New System.Drawing.Size(145, 16)
        Me.lblTimeScheduleRestricted.TabIndex = 44
        Me.lblTimeScheduleRestricted.Text = "= Time/Schedule Restricted"
        Me.lblTimeScheduleRestricted.Visible = False
        '
        'pbxTimeScheduleRestricted
        '
        Me.pbxTimeScheduleRestricted.Image = Global.PelteTro.My.Resources.Resources.TimeScheduleRestricted
        Me.pbxTimeScheduleRestricted.Location = New System.Drawing.Point(10, 374)
        Me.pbxTimeScheduleRestricted.Name = "pbxTimeScheduleRestricted"
        Me.pbxTimeScheduleRestricted.Size = New System.Drawing.Size(17, 17)
        Me.pbxTimeScheduleRestricted.TabIndex = 43
        Me.pbxTimeScheduleRestricted.TabStop = False
        Me.pbxTimeScheduleRestricted.Visible = False
        '
        'lblFullyRestricted
        '
        Me.lblFullyRestricted.AutoSize = True
        Me.lblFullyRestricted.BackColor = System.Drawing.Color.Transparent
        Me.lblFullyRestricted.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFullyRestricted.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullyRestricted.ForeColor = System.Drawing.Color.Black
        Me.lblFullyRestricted.Location = New System.Drawing.Point(30, 329)
        Me.lblFullyRestricted.Name = "lblFullyRestricted"
        Me.lblFullyRestricted.Size = New System.Drawing.Size(95, 16)
        Me.lblFullyRestricted.TabIndex = 42
        Me.lblFullyRestricted.Text = "= Fully Restricted"
        '
        'pbxFullyRestricted
        '
        Me.pbxFullyRestricted.Image = Global.PelteTro.My.Resources.Resources.FullyRestricted
        Me.pbxFullyRestricted.Location = New System.Drawing.Point(10, 329)
        Me.pbxFullyRestricted.Name = "pbxFullyRestricted"
        Me.pbxFullyRestricted.Size = New System.Drawing.Size(17, 17)
        Me.pbxFullyRestricted.TabIndex = 41
        Me.pbxFullyRestricted.TabStop = False
        '
        'lblFullyAllowed
        '
        Me.lblFullyAllowed.AutoSize = True
        Me.lblFullyAllowed.BackColor = System.Drawing.Color.Transparent
        Me.lblFullyAllowed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFullyAllowed.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullyAllowed.ForeColor = System.Drawing.Color.Black
        Me.lblFullyAllowed.Location = New System.Drawing.Point(30, 308)
        Me.lblFullyAllowed.Name = "lblFullyAllowed"
        Me.lblFullyAllowed.Size = New System.Drawing.Size(78, 16)
        Me.lblFullyAllowed.TabIndex = 40
        Me.lblFullyAllowed.Text = "= Fully Allowed"
        '
        'pbxFullyAllowed
        '
        Me.pbxFullyAllowed.Image = Global.PelteTro.My.Resources.Resources.FullyAllowed
        Me.pbxFullyAllowed.Location = New System.Drawing.Point(10, 308)
        Me.pbxFullyAllowed.Name = "pbxFullyAllowed"
        Me.pbxFullyAllowed.Size = New System.Drawing.Size(17, 17)
        Me.pbxFullyAllowed.TabIndex = 39
        Me.pbxFullyAllowed.TabStop = False
        '
        'lblLegend
        '
        Me.lblLegend.AutoSize = True
        Me.lblLegend.BackColor = System.Drawing.Color.Transparent
        Me.lblLegend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblLegend.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend.ForeColor = System.Drawing.Color.Black
        Me.lblLegend.Location = New System.Drawing.Point(10, 286)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(49, 18)
        Me.lblLegend.TabIndex = 38
        Me.lblLegend.Text = "Legend"
        '
        'pbProgramList
        '
        Me.pbProgramList.ForeColor = System.Drawing.Color.ForestGreen
        Me.pbProgramList.Location = New System.Drawing.Point(10, 259)
        Me.pbProgramList.Name = "pbProgramList"
        Me.pbProgramList.Size = New System.Drawing.Size(202, 23)
        Me.pbProgramList.TabIndex = 37
        '
        'rbtnLockDownComputer
        '
        Me.rbtnLockDownComputer.AutoSize = True
        Me.rbtnLockDownComputer.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnLockDownComputer.Location = New System.Drawing.Point(10, 235)
        Me.rbtnLockDownComputer.Name = "rbtnLockDownComputer"
        Me.rbtnLockDownComputer.Size = New System.Drawing.Size(170, 20)
        Me.rbtnLockDownComputer.TabIndex = 36
        Me.rbtnLockDownComputer.Text = "Disallow All Programs (Listed)"
        Me.rbtnLockDownComputer.UseVisualStyleBackColor = True
        '
        'rbtnAllowProgramAccess
        '
        Me.rbtnAllowProgramAccess.AutoSize = True
        Me.rbtnAllowProgramAccess.Checked = True
        Me.rbtnAllowProgramAccess.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnAllowProgramAccess.Location = New System.Drawing.Point(10, 211)
        Me.rbtnAllowProgramAccess.Name = "rbtnAllowProgramAccess"
        Me.rbtnAllowProgramAccess.Size = New System.Drawing.Size(205, 20)
        Me.rbtnAllowProgramAccess.TabIndex = 35
        Me.rbtnAllowProgramAccess.TabStop = True
        Me.rbtnAllowProgramAccess.Text = "Allow Program Access (Recomended)"
        Me.rbtnAllowProgramAccess.UseVisualStyleBackColor = True
        '
        'lblProgInstallationDetails
        '
        Me.lblProgInstallationDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblProgInstallationDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProgInstallationDetails.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgInstallationDetails.ForeColor = System.Drawing.Color.Black
        Me.lblProgInstallationDetails.Location = New System.Drawing.Point(10, 150)
        Me.lblProgInstallationDetails.Name = "lblProgInstallationDetails"
        Me.lblProgInstallationDetails.Size = New System.Drawing.Size(188, 57)
        Me.lblProgInstallationDetails.TabIndex = 34
        Me.lblProgInstallationDetails.Text = "Programmes listed to the right represent all the programmes available in the wind" & _
    "ows start menu"
        '
        'lblProgramInstallation
        '
        Me.lblProgramInstallation.AutoSize = True
        Me.lblProgramInstallation.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramInstallation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProgramInstallation.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramInstallation.ForeColor = System.Drawing.Color.Black
        Me.lblProgramInstallation.Location = New System.Drawing.Point(10, 128)
        Me.lblProgramInstallation.Name = "lblProgramInstallation"
        Me.lblProgramInstallation.Size = New System.Drawing.Size(121, 18)
        Me.lblProgramInstallation.TabIndex = 33
        Me.lblProgramInstallation.Text = "Program Installation"
        Me.lblProgramInstallation.Visible = False
        '
        'lblProgramUsageDetails
        '
        Me.lblProgramUsageDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramUsageDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProgramUsageDetails.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramUsageDetails.ForeColor = System.Drawing.Color.Black
        Me.lblProgramUsageDetails.Location = New System.Drawing.Point(10, 42)
        Me.lblProgramUsageDetails.Name = "lblProgramUsageDetails"
        Me.lblProgramUsageDetails.Size = New System.Drawing.Size(188, 82)
        Me.lblProgramUsageDetails.TabIndex = 32
        Me.lblProgramUsageDetails.Text = "Restrict program access . To set restriction or access allowance to a program or " & _
    "program group check respective options"
        '
        'lblProgramUsage
        '
        Me.lblProgramUsage.AutoSize = True
        Me.lblProgramUsage.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramUsage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProgramUsage.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramUsage.ForeColor = System.Drawing.Color.Black
        Me.lblProgramUsage.Location = New System.Drawing.Point(10, 20)
        Me.lblProgramUsage.Name = "lblProgramUsage"
        Me.lblProgramUsage.Size = New System.Drawing.Size(90, 18)
        Me.lblProgramUsage.TabIndex = 31
        Me.lblProgramUsage.Text = "Program Usage"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.chkBlockWebSearch)
        Me.TabPage5.Controls.Add(Me.TreeView2)
        Me.TabPage5.Controls.Add(Me.BtnRestrictedSites)
        Me.TabPage5.Controls.Add(Me.BtnTrustedSites)
        Me.TabPage5.Controls.Add(Me.ChkRestricted)
        Me.TabPage5.Controls.Add(Me.LblWersiteCategorieDesc)
        Me.TabPage5.Controls.Add(Me.LblWersiteCategorie)
        Me.TabPage5.Controls.Add(Me.Label21)
        Me.TabPage5.Controls.Add(Me.chkEnableSafeSearch)
        Me.TabPage5.Controls.Add(Me.LblFilteringOptions)
        Me.TabPage5.Controls.Add(Me.LblRestrictedWebContent)
        Me.TabPage5.Controls.Add(Me.TreeView1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(568, 409)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Web Filtering"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label22.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(328, 170)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(228, 53)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Prevent the use of major search engines to search for terms associated with Adult" & _
    " and Porn content."
        Me.Label22.Visible = False
        '
        'chkBlockWebSearch
        '
        Me.chkBlockWebSearch.BackColor = System.Drawing.Color.White
        Me.chkBlockWebSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBlockWebSearch.Location = New System.Drawing.Point(328, 140)
        Me.chkBlockWebSearch.Name = "chkBlockWebSearch"
        Me.chkBlockWebSearch.Size = New System.Drawing.Size(231, 31)
        Me.chkBlockWebSearch.TabIndex = 20
        Me.chkBlockWebSearch.Text = "Block Web search for Adult/Porn content"
        Me.chkBlockWebSearch.UseCompatibleTextRendering = True
        Me.chkBlockWebSearch.UseVisualStyleBackColor = False
        Me.chkBlockWebSearch.Visible = False
        '
        'TreeView2
        '
        Me.TreeView2.CheckBoxes = True
        Me.TreeView2.Location = New System.Drawing.Point(22, 45)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.Size = New System.Drawing.Size(294, 311)
        Me.TreeView2.TabIndex = 32
        '
        'BtnRestrictedSites
        '
        Me.BtnRestrictedSites.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnRestrictedSites.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRestrictedSites.Location = New System.Drawing.Point(440, 327)
        Me.BtnRestrictedSites.Name = "BtnRestrictedSites"
        Me.BtnRestrictedSites.Size = New System.Drawing.Size(115, 30)
        Me.BtnRestrictedSites.TabIndex = 27
        Me.BtnRestrictedSites.Text = "Restricted Sites..."
        Me.BtnRestrictedSites.UseVisualStyleBackColor = True
        '
        'BtnTrustedSites
        '
        Me.BtnTrustedSites.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnTrustedSites.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnTrustedSites.Location = New System.Drawing.Point(328, 327)
        Me.BtnTrustedSites.Name = "BtnTrustedSites"
        Me.BtnTrustedSites.Size = New System.Drawing.Size(106, 30)
        Me.BtnTrustedSites.TabIndex = 26
        Me.BtnTrustedSites.Text = "Trusted Sites..."
        Me.BtnTrustedSites.UseVisualStyleBackColor = True
        '
        'ChkRestricted
        '
        Me.ChkRestricted.AutoSize = True
        Me.ChkRestricted.BackColor = System.Drawing.Color.White
        Me.ChkRestricted.Checked = True
        Me.ChkRestricted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRestricted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkRestricted.Location = New System.Drawing.Point(22, 362)
        Me.ChkRestricted.Name = "ChkRestricted"
        Me.ChkRestricted.Size = New System.Drawing.Size(72, 19)
        Me.ChkRestricted.TabIndex = 25
        Me.ChkRestricted.Text = "Restricted"
        Me.ChkRestricted.UseCompatibleTextRendering = True
        Me.ChkRestricted.UseVisualStyleBackColor = False
        Me.ChkRestricted.Visible = False
        '
        'LblWersiteCategorieDesc
        '
        Me.LblWersiteCategorieDesc.BackColor = System.Drawing.Color.Transparent
        Me.LblWersiteCategorieDesc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblWersiteCategorieDesc.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWersiteCategorieDesc.ForeColor = System.Drawing.Color.Black
        Me.LblWersiteCategorieDesc.Location = New System.Drawing.Point(328, 256)
        Me.LblWersiteCategorieDesc.Name = "LblWersiteCategorieDesc"
        Me.LblWersiteCategorieDesc.Size = New System.Drawing.Size(230, 54)
        Me.LblWersiteCategorieDesc.TabIndex = 24
        Me.LblWersiteCategorieDesc.Text = "Web sites that are always accessible or always restricted,regardless of the categ" & _
    "ories selected."
        '
        'LblWersiteCategorie
        '
        Me.LblWersiteCategorie.AutoSize = True
        Me.LblWersiteCategorie.BackColor = System.Drawing.Color.Transparent
        Me.LblWersiteCategorie.Enabled = False
        Me.LblWersiteCategorie.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblWersiteCategorie.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWersiteCategorie.ForeColor = System.Drawing.Color.Black
        Me.LblWersiteCategorie.Location = New System.Drawing.Point(328, 233)
        Me.LblWersiteCategorie.Name = "LblWersiteCategorie"
        Me.LblWersiteCategorie.Size = New System.Drawing.Size(123, 18)
        Me.LblWersiteCategorie.TabIndex = 23
        Me.LblWersiteCategorie.Text = "Categorize Websites"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(328, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(230, 35)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "Permanently places the major search engine results on strict filtering"
        '
        'chkEnableSafeSearch
        '
        Me.chkEnableSafeSearch.AutoSize = True
        Me.chkEnableSafeSearch.BackColor = System.Drawing.Color.White
        Me.chkEnableSafeSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableSafeSearch.Location = New System.Drawing.Point(328, 66)
        Me.chkEnableSafeSearch.Name = "chkEnableSafeSearch"
        Me.chkEnableSafeSearch.Size = New System.Drawing.Size(230, 19)
        Me.chkEnableSafeSearch.TabIndex = 19
        Me.chkEnableSafeSearch.Text = "Turn On Strict Filtering In Search Engines"
        Me.chkEnableSafeSearch.UseCompatibleTextRendering = True
        Me.chkEnableSafeSearch.UseVisualStyleBackColor = False
        '
        'LblFilteringOptions
        '
        Me.LblFilteringOptions.AutoSize = True
        Me.LblFilteringOptions.BackColor = System.Drawing.Color.Transparent
        Me.LblFilteringOptions.Enabled = False
        Me.LblFilteringOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblFilteringOptions.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFilteringOptions.ForeColor = System.Drawing.Color.Black
        Me.LblFilteringOptions.Location = New System.Drawing.Point(328, 45)
        Me.LblFilteringOptions.Name = "LblFilteringOptions"
        Me.LblFilteringOptions.Size = New System.Drawing.Size(104, 18)
        Me.LblFilteringOptions.TabIndex = 16
        Me.LblFilteringOptions.Text = "Filtering Options"
        '
        'LblRestrictedWebContent
        '
        Me.LblRestrictedWebContent.AutoSize = True
        Me.LblRestrictedWebContent.BackColor = System.Drawing.Color.Transparent
        Me.LblRestrictedWebContent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblRestrictedWebContent.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRestrictedWebContent.ForeColor = System.Drawing.Color.Black
        Me.LblRestrictedWebContent.Location = New System.Drawing.Point(22, 20)
        Me.LblRestrictedWebContent.Name = "LblRestrictedWebContent"
        Me.LblRestrictedWebContent.Size = New System.Drawing.Size(144, 18)
        Me.LblRestrictedWebContent.TabIndex = 15
        Me.LblRestrictedWebContent.Text = "Restricted Web Content"
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(22, 45)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(294, 311)
        Me.TreeView1.TabIndex = 14
        Me.TreeView1.Visible = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.chklstWindowsPolicy)
        Me.TabPage6.Controls.Add(Me.ChkDisableBrowsing)
        Me.TabPage6.Controls.Add(Me.ChkPreventReplacing)
        Me.TabPage6.Controls.Add(Me.chkSelectAll)
        Me.TabPage6.Controls.Add(Me.dgvAdvanced)
        Me.TabPage6.Controls.Add(Me.Lblwindowstext)
        Me.TabPage6.Controls.Add(Me.LblWindows)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(568, 409)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Advanced Restrictions"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'chklstWindowsPolicy
        '
        Me.chklstWindowsPolicy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chklstWindowsPolicy.CheckOnClick = True
        Me.chklstWindowsPolicy.FormattingEnabled = True
        Me.chklstWindowsPolicy.Location = New System.Drawing.Point(34, 119)
        Me.chklstWindowsPolicy.Name = "chklstWindowsPolicy"
        Me.chklstWindowsPolicy.Size = New System.Drawing.Size(481, 165)
        Me.chklstWindowsPolicy.TabIndex = 20
        '
        'ChkDisableBrowsing
        '
        Me.ChkDisableBrowsing.AutoSize = True
        Me.ChkDisableBrowsing.BackColor = System.Drawing.Color.White
        Me.ChkDisableBrowsing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkDisableBrowsing.Location = New System.Drawing.Point(22, 358)
        Me.ChkDisableBrowsing.Name = "ChkDisableBrowsing"
        Me.ChkDisableBrowsing.Size = New System.Drawing.Size(314, 19)
        Me.ChkDisableBrowsing.TabIndex = 19
        Me.ChkDisableBrowsing.Text = "Disable Web browsing through Windows Explorer(XP Only)"
        Me.ChkDisableBrowsing.ThreeState = False
        Me.ChkDisableBrowsing.UseCompatibleTextRendering = True
        Me.ChkDisableBrowsing.UseVisualStyleBackColor = False
        Me.ChkDisableBrowsing.Visible = False
        '
        'ChkPreventReplacing
        '
        Me.ChkPreventReplacing.AutoSize = True
        Me.ChkPreventReplacing.BackColor = System.Drawing.Color.White
        Me.ChkPreventReplacing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPreventReplacing.Location = New System.Drawing.Point(22, 326)
        Me.ChkPreventReplacing.Name = "ChkPreventReplacing"
        Me.ChkPreventReplacing.Size = New System.Drawing.Size(408, 19)
        Me.ChkPreventReplacing.TabIndex = 18
        Me.ChkPreventReplacing.Text = "Prevent Alex from replacing programs in an attempt to bypass restriction"
        Me.ChkPreventReplacing.ThreeState = False
        Me.ChkPreventReplacing.UseCompatibleTextRendering = True
        Me.ChkPreventReplacing.UseVisualStyleBackColor = False
        Me.ChkPreventReplacing.Visible = False
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.BackColor = System.Drawing.Color.White
        Me.chkSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSelectAll.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelectAll.Location = New System.Drawing.Point(34, 300)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(75, 20)
        Me.chkSelectAll.TabIndex = 18
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.UseCompatibleTextRendering = True
        Me.chkSelectAll.UseVisualStyleBackColor = False
        '
        'dgvAdvanced
        '
        Me.dgvAdvanced.AllowUserToAddRows = False
        Me.dgvAdvanced.AllowUserToDeleteRows = False
        Me.dgvAdvanced.AllowUserToResizeColumns = False
        Me.dgvAdvanced.AllowUserToResizeRows = False
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvAdvanced.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAdvanced.BackgroundColor = System.Drawing.Color.White
        Me.dgvAdvanced.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAdvanced.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvAdvanced.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdvanced.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PolicyDescription})
        Me.dgvAdvanced.GridColor = System.Drawing.Color.White
        Me.dgvAdvanced.Location = New System.Drawing.Point(22, 83)
        Me.dgvAdvanced.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvAdvanced.MultiSelect = False
        Me.dgvAdvanced.Name = "dgvAdvanced"
        Me.dgvAdvanced.ReadOnly = True
        Me.dgvAdvanced.RowHeadersVisible = False
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.DodgerBlue
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvAdvanced.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvAdvanced.RowTemplate.DividerHeight = 1
        Me.dgvAdvanced.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAdvanced.Size = New System.Drawing.Size(504, 213)
        Me.dgvAdvanced.TabIndex = 17
        Me.dgvAdvanced.VirtualMode = True
        '
        'PolicyDescription
        '
        Me.PolicyDescription.HeaderText = "Policy Description"
        Me.PolicyDescription.Name = "PolicyDescription"
        Me.PolicyDescription.ReadOnly = True
        Me.PolicyDescription.Width = 500
        '
        'Lblwindowstext
        '
        Me.Lblwindowstext.AutoSize = True
        Me.Lblwindowstext.BackColor = System.Drawing.Color.Transparent
        Me.Lblwindowstext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Lblwindowstext.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblwindowstext.ForeColor = System.Drawing.Color.Black
        Me.Lblwindowstext.Location = New System.Drawing.Point(22, 51)
        Me.Lblwindowstext.Name = "Lblwindowstext"
        Me.Lblwindowstext.Size = New System.Drawing.Size(390, 16)
        Me.Lblwindowstext.TabIndex = 16
        Me.Lblwindowstext.Text = "Restrict Windows configuration policies by selecting from the policies listed."
        '
        'LblWindows
        '
        Me.LblWindows.AutoSize = True
        Me.LblWindows.BackColor = System.Drawing.Color.Transparent
        Me.LblWindows.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblWindows.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWindows.ForeColor = System.Drawing.Color.Black
        Me.LblWindows.Location = New System.Drawing.Point(22, 20)
        Me.LblWindows.Name = "LblWindows"
        Me.LblWindows.Size = New System.Drawing.Size(59, 18)
        Me.LblWindows.TabIndex = 4
        Me.LblWindows.Text = "Windows"
        '
        'frmEditUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(595, 521)
        Me.Controls.Add(Me.pbxCancel)
        Me.Controls.Add(Me.pbxOK)
        Me.Controls.Add(Me.tcRestrictionInternet)
        Me.Controls.Add(Me.EntryTheme1)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmEditUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Restrictions For User"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        CType(Me.pbxCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxComputerRestrict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxComputerAllowAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetRestrict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetAllowAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcRestrictionInternet.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GrbWindowsPassword.ResumeLayout(False)
        Me.GrbWindowsPassword.PerformLayout()
        CType(Me.dgvRestrictionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.pbxComputerReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c1flexClassicRestrictionComputer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxComputerNoon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxComputerMidnight2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxComputerMidnight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.c1flexClassicRestrictionInternetUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetNoon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetMidnight2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxInternetMidnight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.pbxPartiallyRestricted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxTimeScheduleRestricted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxFullyRestricted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxFullyAllowed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.dgvAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
