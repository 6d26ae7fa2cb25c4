Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStripLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar_CheckSys = New System.Windows.Forms.ToolStripProgressBar()
        Me.Button_Cancel1 = New System.Windows.Forms.Button()
        Me.Button_Next1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LinkLabel_Explain1 = New System.Windows.Forms.LinkLabel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox_eReq = New System.Windows.Forms.CheckBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.CheckBox_WP = New System.Windows.Forms.CheckBox()
        Me.CheckBox_PE = New System.Windows.Forms.CheckBox()
        Me.CheckBox_BBNC = New System.Windows.Forms.CheckBox()
        Me.CheckBox_REWeb = New System.Windows.Forms.CheckBox()
        Me.CheckBox_NC = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FAWeb = New System.Windows.Forms.CheckBox()
        Me.CheckBox_TRE = New System.Windows.Forms.CheckBox()
        Me.CheckBox_RE = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FE = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button_Previous2 = New System.Windows.Forms.Button()
        Me.Button_Next2 = New System.Windows.Forms.Button()
        Me.Button_Cancel2 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LinkLabel_IISDetection = New System.Windows.Forms.LinkLabel()
        Me.CheckBox_IISOverride = New System.Windows.Forms.CheckBox()
        Me.LinkLabel_logErr = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel_userPerms = New System.Windows.Forms.LinkLabel()
        Me.TextBox_PermUserName = New System.Windows.Forms.TextBox()
        Me.CheckBox_PermUserName = New System.Windows.Forms.CheckBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button_LogErr = New System.Windows.Forms.Button()
        Me.TextBox_LogErr = New System.Windows.Forms.TextBox()
        Me.Button_LogAll = New System.Windows.Forms.Button()
        Me.TextBox_LogAll = New System.Windows.Forms.TextBox()
        Me.CheckBox_LogErr = New System.Windows.Forms.CheckBox()
        Me.CheckBox_LogAll = New System.Windows.Forms.CheckBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.CheckBox_W2K8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_x64 = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button_Previous3 = New System.Windows.Forms.Button()
        Me.Button_Next3 = New System.Windows.Forms.Button()
        Me.Button_Cancel3 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LinkLabel_ClipboardCopy = New System.Windows.Forms.LinkLabel()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox_SysCheckDetails = New System.Windows.Forms.TextBox()
        Me.Button_Cancel4 = New System.Windows.Forms.Button()
        Me.Button_Next4 = New System.Windows.Forms.Button()
        Me.Button_Previous4 = New System.Windows.Forms.Button()
        Me.TextBox_SysCheckStatus = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog_LogAll = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog_LogErr = New System.Windows.Forms.SaveFileDialog()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ProgressBar_SettingPerms = New System.Windows.Forms.ProgressBar()
        Me.TextBox_SetPermStatus = New System.Windows.Forms.TextBox()
        Me.Button_ViewLogErrFile = New System.Windows.Forms.Button()
        Me.Button_ViewLogAllFile = New System.Windows.Forms.Button()
        Me.Button_SetPerms = New System.Windows.Forms.Button()
        Me.TextBox_NTFSStatus = New System.Windows.Forms.TextBox()
        Me.TextBox_Final = New System.Windows.Forms.TextBox()
        Me.Button_Previous5 = New System.Windows.Forms.Button()
        Me.Button_Finish = New System.Windows.Forms.Button()
        Me.Button_Cancel5 = New System.Windows.Forms.Button()
        Me.Process_SetPerms = New System.Diagnostics.Process()
        Me.BackgroundWorker_SetPerms = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_CheckSystem = New System.ComponentModel.BackgroundWorker()
        Me.FolderBrowserDialog_WebProducts = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip_userPerms = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_logErr = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_IISDetection = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.StatusStripLabel1, Me.ToolStripProgressBar_CheckSys})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 281)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(512, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(37, 17)
        Me.ToolStripStatusLabel1.Text = "v1.6.2"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(51, 17)
        Me.ToolStripStatusLabel2.Text = "|  Status:"
        '
        'StatusStripLabel1
        '
        Me.StatusStripLabel1.Name = "StatusStripLabel1"
        Me.StatusStripLabel1.Size = New System.Drawing.Size(48, 17)
        Me.StatusStripLabel1.Text = "Ready..."
        '
        'ToolStripProgressBar_CheckSys
        '
        Me.ToolStripProgressBar_CheckSys.Name = "ToolStripProgressBar_CheckSys"
        Me.ToolStripProgressBar_CheckSys.Size = New System.Drawing.Size(250, 16)
        Me.ToolStripProgressBar_CheckSys.Visible = False
        '
        'Button_Cancel1
        '
        Me.Button_Cancel1.Location = New System.Drawing.Point(3, 227)
        Me.Button_Cancel1.Name = "Button_Cancel1"
        Me.Button_Cancel1.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel1.TabIndex = 1
        Me.Button_Cancel1.Text = "Cancel"
        Me.Button_Cancel1.UseVisualStyleBackColor = True
        '
        'Button_Next1
        '
        Me.Button_Next1.Location = New System.Drawing.Point(408, 227)
        Me.Button_Next1.Name = "Button_Next1"
        Me.Button_Next1.Size = New System.Drawing.Size(75, 23)
        Me.Button_Next1.TabIndex = 1
        Me.Button_Next1.Text = "Next"
        Me.Button_Next1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LinkLabel_Explain1)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Button_Next1)
        Me.Panel1.Controls.Add(Me.Button_Cancel1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Location = New System.Drawing.Point(12, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(486, 253)
        Me.Panel1.TabIndex = 5
        '
        'LinkLabel_Explain1
        '
        Me.LinkLabel_Explain1.AutoSize = True
        Me.LinkLabel_Explain1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel_Explain1.Location = New System.Drawing.Point(185, 150)
        Me.LinkLabel_Explain1.Name = "LinkLabel_Explain1"
        Me.LinkLabel_Explain1.Size = New System.Drawing.Size(176, 16)
        Me.LinkLabel_Explain1.TabIndex = 17
        Me.LinkLabel_Explain1.TabStop = True
        Me.LinkLabel_Explain1.Text = "Frequently Asked Questions"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(188, 89)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(269, 61)
        Me.TextBox1.TabIndex = 5
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "This utility allows you to quickly, easily, and efficiently set NTFS file permiss" & _
    "ions, as required, for Eltelix version 7 products."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.j0439607
        Me.PictureBox1.Location = New System.Drawing.Point(7, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(153, 151)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Georgia", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(162, 24)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(321, 63)
        Me.TextBox2.TabIndex = 6
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = "Welcome to the PermFlash NTFS Permissions Wizard!"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CheckBox_eReq)
        Me.Panel2.Controls.Add(Me.TextBox4)
        Me.Panel2.Controls.Add(Me.CheckBox_WP)
        Me.Panel2.Controls.Add(Me.CheckBox_PE)
        Me.Panel2.Controls.Add(Me.CheckBox_BBNC)
        Me.Panel2.Controls.Add(Me.CheckBox_REWeb)
        Me.Panel2.Controls.Add(Me.CheckBox_NC)
        Me.Panel2.Controls.Add(Me.CheckBox_FAWeb)
        Me.Panel2.Controls.Add(Me.CheckBox_TRE)
        Me.Panel2.Controls.Add(Me.CheckBox_RE)
        Me.Panel2.Controls.Add(Me.CheckBox_FE)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.Button_Previous2)
        Me.Panel2.Controls.Add(Me.Button_Next2)
        Me.Panel2.Controls.Add(Me.Button_Cancel2)
        Me.Panel2.Location = New System.Drawing.Point(12, 11)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(486, 253)
        Me.Panel2.TabIndex = 6
        '
        'CheckBox_eReq
        '
        Me.CheckBox_eReq.AutoSize = True
        Me.CheckBox_eReq.Location = New System.Drawing.Point(278, 85)
        Me.CheckBox_eReq.Name = "CheckBox_eReq"
        Me.CheckBox_eReq.Size = New System.Drawing.Size(129, 17)
        Me.CheckBox_eReq.TabIndex = 8
        Me.CheckBox_eReq.Text = "eRequisitions (eReqs)"
        Me.CheckBox_eReq.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(30, 50)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(427, 29)
        Me.TextBox4.TabIndex = 14
        Me.TextBox4.TabStop = False
        Me.TextBox4.Text = "Please select the Eltelix product(s) you wish to automatically set NTFS permiss" & _
    "ions for (choose all that apply):"
        '
        'CheckBox_WP
        '
        Me.CheckBox_WP.AutoSize = True
        Me.CheckBox_WP.Enabled = False
        Me.CheckBox_WP.Location = New System.Drawing.Point(278, 154)
        Me.CheckBox_WP.Name = "CheckBox_WP"
        Me.CheckBox_WP.Size = New System.Drawing.Size(179, 17)
        Me.CheckBox_WP.TabIndex = 13
        Me.CheckBox_WP.Text = "WebPurchasing / WebInvoicing"
        Me.CheckBox_WP.UseVisualStyleBackColor = True
        '
        'CheckBox_PE
        '
        Me.CheckBox_PE.AutoSize = True
        Me.CheckBox_PE.Enabled = False
        Me.CheckBox_PE.Location = New System.Drawing.Point(278, 177)
        Me.CheckBox_PE.Name = "CheckBox_PE"
        Me.CheckBox_PE.Size = New System.Drawing.Size(137, 17)
        Me.CheckBox_PE.TabIndex = 12
        Me.CheckBox_PE.Text = "The Patron's Edge (PE)"
        Me.CheckBox_PE.UseVisualStyleBackColor = True
        '
        'CheckBox_BBNC
        '
        Me.CheckBox_BBNC.AutoSize = True
        Me.CheckBox_BBNC.Location = New System.Drawing.Point(278, 131)
        Me.CheckBox_BBNC.Name = "CheckBox_BBNC"
        Me.CheckBox_BBNC.Size = New System.Drawing.Size(149, 17)
        Me.CheckBox_BBNC.TabIndex = 10
        Me.CheckBox_BBNC.Text = "NetCommunity (BBNC) 6.x"
        Me.CheckBox_BBNC.UseVisualStyleBackColor = True
        '
        'CheckBox_REWeb
        '
        Me.CheckBox_REWeb.AutoSize = True
        Me.CheckBox_REWeb.Location = New System.Drawing.Point(278, 108)
        Me.CheckBox_REWeb.Name = "CheckBox_REWeb"
        Me.CheckBox_REWeb.Size = New System.Drawing.Size(138, 17)
        Me.CheckBox_REWeb.TabIndex = 9
        Me.CheckBox_REWeb.Text = "RE:Anywhere (REWeb)"
        Me.CheckBox_REWeb.UseVisualStyleBackColor = True
        '
        'CheckBox_NC
        '
        Me.CheckBox_NC.AutoSize = True
        Me.CheckBox_NC.Location = New System.Drawing.Point(30, 177)
        Me.CheckBox_NC.Name = "CheckBox_NC"
        Me.CheckBox_NC.Size = New System.Drawing.Size(115, 17)
        Me.CheckBox_NC.TabIndex = 7
        Me.CheckBox_NC.Text = "NetClassroom (NC)"
        Me.CheckBox_NC.UseVisualStyleBackColor = True
        '
        'CheckBox_FAWeb
        '
        Me.CheckBox_FAWeb.AutoSize = True
        Me.CheckBox_FAWeb.Location = New System.Drawing.Point(30, 154)
        Me.CheckBox_FAWeb.Name = "CheckBox_FAWeb"
        Me.CheckBox_FAWeb.Size = New System.Drawing.Size(202, 17)
        Me.CheckBox_FAWeb.TabIndex = 6
        Me.CheckBox_FAWeb.Text = "Faculty Access for the Web (FAWeb)"
        Me.CheckBox_FAWeb.UseVisualStyleBackColor = True
        '
        'CheckBox_TRE
        '
        Me.CheckBox_TRE.AutoSize = True
        Me.CheckBox_TRE.Location = New System.Drawing.Point(30, 131)
        Me.CheckBox_TRE.Name = "CheckBox_TRE"
        Me.CheckBox_TRE.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox_TRE.TabIndex = 5
        Me.CheckBox_TRE.Text = "The Researcher's Edge (TRE)"
        Me.CheckBox_TRE.UseVisualStyleBackColor = True
        '
        'CheckBox_RE
        '
        Me.CheckBox_RE.AutoSize = True
        Me.CheckBox_RE.Location = New System.Drawing.Point(30, 108)
        Me.CheckBox_RE.Name = "CheckBox_RE"
        Me.CheckBox_RE.Size = New System.Drawing.Size(137, 17)
        Me.CheckBox_RE.TabIndex = 4
        Me.CheckBox_RE.Text = "The Raiser's Edge (RE)"
        Me.CheckBox_RE.UseVisualStyleBackColor = True
        '
        'CheckBox_FE
        '
        Me.CheckBox_FE.AutoSize = True
        Me.CheckBox_FE.Location = New System.Drawing.Point(30, 85)
        Me.CheckBox_FE.Name = "CheckBox_FE"
        Me.CheckBox_FE.Size = New System.Drawing.Size(218, 17)
        Me.CheckBox_FE.TabIndex = 3
        Me.CheckBox_FE.Text = "The Financial / Education Edge (FE/EE)"
        Me.CheckBox_FE.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(3, 3)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(483, 19)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = "Step 1 of 4: Product Selection"
        '
        'Button_Previous2
        '
        Me.Button_Previous2.Location = New System.Drawing.Point(327, 227)
        Me.Button_Previous2.Name = "Button_Previous2"
        Me.Button_Previous2.Size = New System.Drawing.Size(75, 23)
        Me.Button_Previous2.TabIndex = 2
        Me.Button_Previous2.Text = "Previous"
        Me.Button_Previous2.UseVisualStyleBackColor = True
        '
        'Button_Next2
        '
        Me.Button_Next2.Enabled = False
        Me.Button_Next2.Location = New System.Drawing.Point(408, 227)
        Me.Button_Next2.Name = "Button_Next2"
        Me.Button_Next2.Size = New System.Drawing.Size(75, 23)
        Me.Button_Next2.TabIndex = 1
        Me.Button_Next2.Text = "Next"
        Me.Button_Next2.UseVisualStyleBackColor = True
        '
        'Button_Cancel2
        '
        Me.Button_Cancel2.Location = New System.Drawing.Point(3, 227)
        Me.Button_Cancel2.Name = "Button_Cancel2"
        Me.Button_Cancel2.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel2.TabIndex = 0
        Me.Button_Cancel2.Text = "Cancel"
        Me.Button_Cancel2.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LinkLabel_IISDetection)
        Me.Panel3.Controls.Add(Me.CheckBox_IISOverride)
        Me.Panel3.Controls.Add(Me.LinkLabel_logErr)
        Me.Panel3.Controls.Add(Me.LinkLabel_userPerms)
        Me.Panel3.Controls.Add(Me.TextBox_PermUserName)
        Me.Panel3.Controls.Add(Me.CheckBox_PermUserName)
        Me.Panel3.Controls.Add(Me.TextBox8)
        Me.Panel3.Controls.Add(Me.Button_LogErr)
        Me.Panel3.Controls.Add(Me.TextBox_LogErr)
        Me.Panel3.Controls.Add(Me.Button_LogAll)
        Me.Panel3.Controls.Add(Me.TextBox_LogAll)
        Me.Panel3.Controls.Add(Me.CheckBox_LogErr)
        Me.Panel3.Controls.Add(Me.CheckBox_LogAll)
        Me.Panel3.Controls.Add(Me.TextBox7)
        Me.Panel3.Controls.Add(Me.CheckBox_W2K8)
        Me.Panel3.Controls.Add(Me.CheckBox_x64)
        Me.Panel3.Controls.Add(Me.TextBox5)
        Me.Panel3.Controls.Add(Me.TextBox6)
        Me.Panel3.Controls.Add(Me.Button_Previous3)
        Me.Panel3.Controls.Add(Me.Button_Next3)
        Me.Panel3.Controls.Add(Me.Button_Cancel3)
        Me.Panel3.Location = New System.Drawing.Point(12, 11)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(486, 253)
        Me.Panel3.TabIndex = 15
        '
        'LinkLabel_IISDetection
        '
        Me.LinkLabel_IISDetection.AutoSize = True
        Me.LinkLabel_IISDetection.Enabled = False
        Me.LinkLabel_IISDetection.Location = New System.Drawing.Point(450, 71)
        Me.LinkLabel_IISDetection.Name = "LinkLabel_IISDetection"
        Me.LinkLabel_IISDetection.Size = New System.Drawing.Size(19, 13)
        Me.LinkLabel_IISDetection.TabIndex = 34
        Me.LinkLabel_IISDetection.TabStop = True
        Me.LinkLabel_IISDetection.Text = " ? "
        '
        'CheckBox_IISOverride
        '
        Me.CheckBox_IISOverride.AutoSize = True
        Me.CheckBox_IISOverride.Enabled = False
        Me.CheckBox_IISOverride.Location = New System.Drawing.Point(29, 68)
        Me.CheckBox_IISOverride.Name = "CheckBox_IISOverride"
        Me.CheckBox_IISOverride.Size = New System.Drawing.Size(425, 17)
        Me.CheckBox_IISOverride.TabIndex = 33
        Me.CheckBox_IISOverride.Text = "Force detection override so user must specify webfolder locations (no auto-detec" & _
    "tion)"
        Me.CheckBox_IISOverride.UseVisualStyleBackColor = True
        '
        'LinkLabel_logErr
        '
        Me.LinkLabel_logErr.AutoSize = True
        Me.LinkLabel_logErr.Location = New System.Drawing.Point(230, 198)
        Me.LinkLabel_logErr.Name = "LinkLabel_logErr"
        Me.LinkLabel_logErr.Size = New System.Drawing.Size(19, 13)
        Me.LinkLabel_logErr.TabIndex = 32
        Me.LinkLabel_logErr.TabStop = True
        Me.LinkLabel_logErr.Text = " ? "
        '
        'LinkLabel_userPerms
        '
        Me.LinkLabel_userPerms.AutoSize = True
        Me.LinkLabel_userPerms.Enabled = False
        Me.LinkLabel_userPerms.Location = New System.Drawing.Point(330, 130)
        Me.LinkLabel_userPerms.Name = "LinkLabel_userPerms"
        Me.LinkLabel_userPerms.Size = New System.Drawing.Size(19, 13)
        Me.LinkLabel_userPerms.TabIndex = 31
        Me.LinkLabel_userPerms.TabStop = True
        Me.LinkLabel_userPerms.Text = " ? "
        '
        'TextBox_PermUserName
        '
        Me.TextBox_PermUserName.Enabled = False
        Me.TextBox_PermUserName.Location = New System.Drawing.Point(351, 128)
        Me.TextBox_PermUserName.Name = "TextBox_PermUserName"
        Me.TextBox_PermUserName.Size = New System.Drawing.Size(132, 20)
        Me.TextBox_PermUserName.TabIndex = 29
        Me.TextBox_PermUserName.Visible = False
        '
        'CheckBox_PermUserName
        '
        Me.CheckBox_PermUserName.AutoSize = True
        Me.CheckBox_PermUserName.Enabled = False
        Me.CheckBox_PermUserName.Location = New System.Drawing.Point(30, 129)
        Me.CheckBox_PermUserName.Name = "CheckBox_PermUserName"
        Me.CheckBox_PermUserName.Size = New System.Drawing.Size(306, 17)
        Me.CheckBox_PermUserName.TabIndex = 28
        Me.CheckBox_PermUserName.Text = "Set permissions for the specified local/domain user or group"
        Me.CheckBox_PermUserName.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(27, 111)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(427, 29)
        Me.TextBox8.TabIndex = 27
        Me.TextBox8.TabStop = False
        Me.TextBox8.Text = "Specify the group to set permissions for (for FE/EE, RE, and/or TRE only):"
        '
        'Button_LogErr
        '
        Me.Button_LogErr.Location = New System.Drawing.Point(456, 193)
        Me.Button_LogErr.Name = "Button_LogErr"
        Me.Button_LogErr.Size = New System.Drawing.Size(27, 23)
        Me.Button_LogErr.TabIndex = 8
        Me.Button_LogErr.Text = "..."
        Me.Button_LogErr.UseVisualStyleBackColor = True
        Me.Button_LogErr.Visible = False
        '
        'TextBox_LogErr
        '
        Me.TextBox_LogErr.Location = New System.Drawing.Point(249, 195)
        Me.TextBox_LogErr.Name = "TextBox_LogErr"
        Me.TextBox_LogErr.ReadOnly = True
        Me.TextBox_LogErr.Size = New System.Drawing.Size(208, 20)
        Me.TextBox_LogErr.TabIndex = 8
        Me.TextBox_LogErr.Visible = False
        '
        'Button_LogAll
        '
        Me.Button_LogAll.Location = New System.Drawing.Point(456, 171)
        Me.Button_LogAll.Name = "Button_LogAll"
        Me.Button_LogAll.Size = New System.Drawing.Size(27, 23)
        Me.Button_LogAll.TabIndex = 7
        Me.Button_LogAll.Text = "..."
        Me.Button_LogAll.UseVisualStyleBackColor = True
        Me.Button_LogAll.Visible = False
        '
        'TextBox_LogAll
        '
        Me.TextBox_LogAll.Location = New System.Drawing.Point(249, 173)
        Me.TextBox_LogAll.Name = "TextBox_LogAll"
        Me.TextBox_LogAll.ReadOnly = True
        Me.TextBox_LogAll.Size = New System.Drawing.Size(208, 20)
        Me.TextBox_LogAll.TabIndex = 7
        Me.TextBox_LogAll.Visible = False
        '
        'CheckBox_LogErr
        '
        Me.CheckBox_LogErr.AutoSize = True
        Me.CheckBox_LogErr.Checked = True
        Me.CheckBox_LogErr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_LogErr.Location = New System.Drawing.Point(30, 197)
        Me.CheckBox_LogErr.Name = "CheckBox_LogErr"
        Me.CheckBox_LogErr.Size = New System.Drawing.Size(206, 17)
        Me.CheckBox_LogErr.TabIndex = 6
        Me.CheckBox_LogErr.Text = "Log all NTFS permission errors to a file"
        Me.CheckBox_LogErr.UseVisualStyleBackColor = True
        '
        'CheckBox_LogAll
        '
        Me.CheckBox_LogAll.AutoSize = True
        Me.CheckBox_LogAll.Location = New System.Drawing.Point(30, 175)
        Me.CheckBox_LogAll.Name = "CheckBox_LogAll"
        Me.CheckBox_LogAll.Size = New System.Drawing.Size(221, 17)
        Me.CheckBox_LogAll.TabIndex = 5
        Me.CheckBox_LogAll.Text = "Log all NTFS permission changes to a file"
        Me.CheckBox_LogAll.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(27, 157)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(427, 29)
        Me.TextBox7.TabIndex = 18
        Me.TextBox7.TabStop = False
        Me.TextBox7.Text = "Select the level of logging, if any, you want to be produced:"
        '
        'CheckBox_W2K8
        '
        Me.CheckBox_W2K8.AutoSize = True
        Me.CheckBox_W2K8.Location = New System.Drawing.Point(29, 85)
        Me.CheckBox_W2K8.Name = "CheckBox_W2K8"
        Me.CheckBox_W2K8.Size = New System.Drawing.Size(418, 17)
        Me.CheckBox_W2K8.TabIndex = 4
        Me.CheckBox_W2K8.Text = "Force detection override so OS is Windows Server 2008 or later (no auto-detection" & _
    ")"
        Me.CheckBox_W2K8.UseVisualStyleBackColor = True
        '
        'CheckBox_x64
        '
        Me.CheckBox_x64.AutoSize = True
        Me.CheckBox_x64.Location = New System.Drawing.Point(29, 51)
        Me.CheckBox_x64.Name = "CheckBox_x64"
        Me.CheckBox_x64.Size = New System.Drawing.Size(368, 17)
        Me.CheckBox_x64.TabIndex = 3
        Me.CheckBox_x64.Text = "Force detection override so operating system is 64-bit (no auto-detection)"
        Me.CheckBox_x64.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(27, 34)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(427, 29)
        Me.TextBox5.TabIndex = 15
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "Select system and utility override options (leave blank to auto-detect):"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(3, 3)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(483, 19)
        Me.TextBox6.TabIndex = 3
        Me.TextBox6.TabStop = False
        Me.TextBox6.Text = "Step 2 of 4: Options / Settings"
        '
        'Button_Previous3
        '
        Me.Button_Previous3.Location = New System.Drawing.Point(327, 227)
        Me.Button_Previous3.Name = "Button_Previous3"
        Me.Button_Previous3.Size = New System.Drawing.Size(75, 23)
        Me.Button_Previous3.TabIndex = 2
        Me.Button_Previous3.Text = "Previous"
        Me.Button_Previous3.UseVisualStyleBackColor = True
        '
        'Button_Next3
        '
        Me.Button_Next3.Location = New System.Drawing.Point(408, 227)
        Me.Button_Next3.Name = "Button_Next3"
        Me.Button_Next3.Size = New System.Drawing.Size(75, 23)
        Me.Button_Next3.TabIndex = 1
        Me.Button_Next3.Text = "Next"
        Me.Button_Next3.UseVisualStyleBackColor = True
        '
        'Button_Cancel3
        '
        Me.Button_Cancel3.Location = New System.Drawing.Point(3, 227)
        Me.Button_Cancel3.Name = "Button_Cancel3"
        Me.Button_Cancel3.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel3.TabIndex = 0
        Me.Button_Cancel3.Text = "Cancel"
        Me.Button_Cancel3.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.Controls.Add(Me.LinkLabel_ClipboardCopy)
        Me.Panel4.Controls.Add(Me.TextBox12)
        Me.Panel4.Controls.Add(Me.TextBox_SysCheckDetails)
        Me.Panel4.Controls.Add(Me.Button_Cancel4)
        Me.Panel4.Controls.Add(Me.Button_Next4)
        Me.Panel4.Controls.Add(Me.Button_Previous4)
        Me.Panel4.Controls.Add(Me.TextBox_SysCheckStatus)
        Me.Panel4.Location = New System.Drawing.Point(12, 11)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(486, 253)
        Me.Panel4.TabIndex = 16
        '
        'LinkLabel_ClipboardCopy
        '
        Me.LinkLabel_ClipboardCopy.AutoSize = True
        Me.LinkLabel_ClipboardCopy.Location = New System.Drawing.Point(159, 232)
        Me.LinkLabel_ClipboardCopy.Name = "LinkLabel_ClipboardCopy"
        Me.LinkLabel_ClipboardCopy.Size = New System.Drawing.Size(90, 13)
        Me.LinkLabel_ClipboardCopy.TabIndex = 17
        Me.LinkLabel_ClipboardCopy.TabStop = True
        Me.LinkLabel_ClipboardCopy.Text = "Copy to Clipboard"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(3, 3)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(480, 15)
        Me.TextBox12.TabIndex = 3
        Me.TextBox12.TabStop = False
        Me.TextBox12.Text = "Step 3 of 4: System Check"
        '
        'TextBox_SysCheckDetails
        '
        Me.TextBox_SysCheckDetails.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SysCheckDetails.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_SysCheckDetails.Location = New System.Drawing.Point(3, 67)
        Me.TextBox_SysCheckDetails.Multiline = True
        Me.TextBox_SysCheckDetails.Name = "TextBox_SysCheckDetails"
        Me.TextBox_SysCheckDetails.ReadOnly = True
        Me.TextBox_SysCheckDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_SysCheckDetails.Size = New System.Drawing.Size(480, 149)
        Me.TextBox_SysCheckDetails.TabIndex = 16
        Me.TextBox_SysCheckDetails.Visible = False
        Me.TextBox_SysCheckDetails.WordWrap = False
        '
        'Button_Cancel4
        '
        Me.Button_Cancel4.Location = New System.Drawing.Point(3, 227)
        Me.Button_Cancel4.Name = "Button_Cancel4"
        Me.Button_Cancel4.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel4.TabIndex = 0
        Me.Button_Cancel4.Text = "Cancel"
        Me.Button_Cancel4.UseVisualStyleBackColor = True
        '
        'Button_Next4
        '
        Me.Button_Next4.Enabled = False
        Me.Button_Next4.Location = New System.Drawing.Point(408, 227)
        Me.Button_Next4.Name = "Button_Next4"
        Me.Button_Next4.Size = New System.Drawing.Size(75, 23)
        Me.Button_Next4.TabIndex = 1
        Me.Button_Next4.Text = "Next"
        Me.Button_Next4.UseVisualStyleBackColor = True
        '
        'Button_Previous4
        '
        Me.Button_Previous4.Location = New System.Drawing.Point(327, 227)
        Me.Button_Previous4.Name = "Button_Previous4"
        Me.Button_Previous4.Size = New System.Drawing.Size(75, 23)
        Me.Button_Previous4.TabIndex = 2
        Me.Button_Previous4.Text = "Previous"
        Me.Button_Previous4.UseVisualStyleBackColor = True
        '
        'TextBox_SysCheckStatus
        '
        Me.TextBox_SysCheckStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_SysCheckStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_SysCheckStatus.Location = New System.Drawing.Point(3, 50)
        Me.TextBox_SysCheckStatus.Multiline = True
        Me.TextBox_SysCheckStatus.Name = "TextBox_SysCheckStatus"
        Me.TextBox_SysCheckStatus.ReadOnly = True
        Me.TextBox_SysCheckStatus.Size = New System.Drawing.Size(480, 29)
        Me.TextBox_SysCheckStatus.TabIndex = 15
        Me.TextBox_SysCheckStatus.TabStop = False
        Me.TextBox_SysCheckStatus.Text = "Check System"
        '
        'SaveFileDialog_LogAll
        '
        Me.SaveFileDialog_LogAll.DefaultExt = "log"
        Me.SaveFileDialog_LogAll.FileName = "PermFlash NTFS ChangeLog.txt"
        Me.SaveFileDialog_LogAll.Filter = "Text files (*.txt)|*.txt|Log files (*.log)|*.log|All files (*.*)|*.*"
        Me.SaveFileDialog_LogAll.InitialDirectory = TrimTrailingBackslash(System.Environment.GetEnvironmentVariable("UserProfile")) & "\Desktop"
        Me.SaveFileDialog_LogAll.Title = "Save Change File As..."
        '
        'SaveFileDialog_LogErr
        '
        Me.SaveFileDialog_LogErr.DefaultExt = "log"
        Me.SaveFileDialog_LogErr.FileName = "PermFlash NTFS ErrorLog.txt"
        Me.SaveFileDialog_LogErr.Filter = "Text files (*.txt)|*.txt|Log files (*.log)|*.log|All files (*.*)|*.*"
        Me.SaveFileDialog_LogErr.InitialDirectory = TrimTrailingBackslash(System.Environment.GetEnvironmentVariable("UserProfile")) & "\Desktop"
        Me.SaveFileDialog_LogErr.Title = "Save Error File As..."
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.ProgressBar_SettingPerms)
        Me.Panel5.Controls.Add(Me.TextBox_SetPermStatus)
        Me.Panel5.Controls.Add(Me.Button_ViewLogErrFile)
        Me.Panel5.Controls.Add(Me.Button_ViewLogAllFile)
        Me.Panel5.Controls.Add(Me.Button_SetPerms)
        Me.Panel5.Controls.Add(Me.TextBox_NTFSStatus)
        Me.Panel5.Controls.Add(Me.TextBox_Final)
        Me.Panel5.Controls.Add(Me.Button_Previous5)
        Me.Panel5.Controls.Add(Me.Button_Finish)
        Me.Panel5.Controls.Add(Me.Button_Cancel5)
        Me.Panel5.Location = New System.Drawing.Point(12, 11)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(486, 253)
        Me.Panel5.TabIndex = 18
        '
        'ProgressBar_SettingPerms
        '
        Me.ProgressBar_SettingPerms.Location = New System.Drawing.Point(60, 128)
        Me.ProgressBar_SettingPerms.Name = "ProgressBar_SettingPerms"
        Me.ProgressBar_SettingPerms.Size = New System.Drawing.Size(367, 23)
        Me.ProgressBar_SettingPerms.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar_SettingPerms.TabIndex = 24
        Me.ProgressBar_SettingPerms.Visible = False
        '
        'TextBox_SetPermStatus
        '
        Me.TextBox_SetPermStatus.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox_SetPermStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_SetPermStatus.Location = New System.Drawing.Point(3, 107)
        Me.TextBox_SetPermStatus.Multiline = True
        Me.TextBox_SetPermStatus.Name = "TextBox_SetPermStatus"
        Me.TextBox_SetPermStatus.Size = New System.Drawing.Size(480, 20)
        Me.TextBox_SetPermStatus.TabIndex = 23
        Me.TextBox_SetPermStatus.Text = "status"
        Me.TextBox_SetPermStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_SetPermStatus.Visible = False
        '
        'Button_ViewLogErrFile
        '
        Me.Button_ViewLogErrFile.Location = New System.Drawing.Point(143, 185)
        Me.Button_ViewLogErrFile.Name = "Button_ViewLogErrFile"
        Me.Button_ViewLogErrFile.Size = New System.Drawing.Size(201, 23)
        Me.Button_ViewLogErrFile.TabIndex = 21
        Me.Button_ViewLogErrFile.Text = "View the NTFS error log"
        Me.Button_ViewLogErrFile.UseVisualStyleBackColor = True
        Me.Button_ViewLogErrFile.Visible = False
        '
        'Button_ViewLogAllFile
        '
        Me.Button_ViewLogAllFile.Location = New System.Drawing.Point(143, 159)
        Me.Button_ViewLogAllFile.Name = "Button_ViewLogAllFile"
        Me.Button_ViewLogAllFile.Size = New System.Drawing.Size(201, 23)
        Me.Button_ViewLogAllFile.TabIndex = 20
        Me.Button_ViewLogAllFile.Text = "View the NTFS change log"
        Me.Button_ViewLogAllFile.UseVisualStyleBackColor = True
        Me.Button_ViewLogAllFile.Visible = False
        '
        'Button_SetPerms
        '
        Me.Button_SetPerms.Location = New System.Drawing.Point(141, 119)
        Me.Button_SetPerms.Name = "Button_SetPerms"
        Me.Button_SetPerms.Size = New System.Drawing.Size(204, 23)
        Me.Button_SetPerms.TabIndex = 17
        Me.Button_SetPerms.Text = "Set Permissions"
        Me.Button_SetPerms.UseVisualStyleBackColor = True
        '
        'TextBox_NTFSStatus
        '
        Me.TextBox_NTFSStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_NTFSStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_NTFSStatus.Location = New System.Drawing.Point(3, 50)
        Me.TextBox_NTFSStatus.Multiline = True
        Me.TextBox_NTFSStatus.Name = "TextBox_NTFSStatus"
        Me.TextBox_NTFSStatus.ReadOnly = True
        Me.TextBox_NTFSStatus.Size = New System.Drawing.Size(480, 148)
        Me.TextBox_NTFSStatus.TabIndex = 15
        Me.TextBox_NTFSStatus.TabStop = False
        Me.TextBox_NTFSStatus.Text = "Press the ""Set Permissions"" button to set NTFS permissons for your previously sel" & _
    "ected Eltelix products."
        '
        'TextBox_Final
        '
        Me.TextBox_Final.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Final.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Final.Location = New System.Drawing.Point(3, 3)
        Me.TextBox_Final.Multiline = True
        Me.TextBox_Final.Name = "TextBox_Final"
        Me.TextBox_Final.ReadOnly = True
        Me.TextBox_Final.Size = New System.Drawing.Size(483, 19)
        Me.TextBox_Final.TabIndex = 3
        Me.TextBox_Final.TabStop = False
        Me.TextBox_Final.Text = "Step 4 of 4: Set NTFS Permissions"
        '
        'Button_Previous5
        '
        Me.Button_Previous5.Location = New System.Drawing.Point(327, 227)
        Me.Button_Previous5.Name = "Button_Previous5"
        Me.Button_Previous5.Size = New System.Drawing.Size(75, 23)
        Me.Button_Previous5.TabIndex = 2
        Me.Button_Previous5.Text = "Previous"
        Me.Button_Previous5.UseVisualStyleBackColor = True
        '
        'Button_Finish
        '
        Me.Button_Finish.Enabled = False
        Me.Button_Finish.Location = New System.Drawing.Point(408, 227)
        Me.Button_Finish.Name = "Button_Finish"
        Me.Button_Finish.Size = New System.Drawing.Size(75, 23)
        Me.Button_Finish.TabIndex = 1
        Me.Button_Finish.Text = "Finish"
        Me.Button_Finish.UseVisualStyleBackColor = True
        '
        'Button_Cancel5
        '
        Me.Button_Cancel5.Location = New System.Drawing.Point(3, 227)
        Me.Button_Cancel5.Name = "Button_Cancel5"
        Me.Button_Cancel5.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel5.TabIndex = 0
        Me.Button_Cancel5.Text = "Cancel"
        Me.Button_Cancel5.UseVisualStyleBackColor = True
        '
        'Process_SetPerms
        '
        Me.Process_SetPerms.StartInfo.Domain = ""
        Me.Process_SetPerms.StartInfo.LoadUserProfile = False
        Me.Process_SetPerms.StartInfo.Password = Nothing
        Me.Process_SetPerms.StartInfo.StandardErrorEncoding = Nothing
        Me.Process_SetPerms.StartInfo.StandardOutputEncoding = Nothing
        Me.Process_SetPerms.StartInfo.UserName = ""
        Me.Process_SetPerms.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Minimized
        Me.Process_SetPerms.SynchronizingObject = Me
        '
        'FolderBrowserDialog_WebProducts
        '
        Me.FolderBrowserDialog_WebProducts.ShowNewFolderButton = False
        '
        'ToolTip_userPerms
        '
        Me.ToolTip_userPerms.AutomaticDelay = 0
        Me.ToolTip_userPerms.AutoPopDelay = 4000
        Me.ToolTip_userPerms.InitialDelay = 0
        Me.ToolTip_userPerms.IsBalloon = True
        Me.ToolTip_userPerms.ReshowDelay = 0
        '
        'ToolTip_logErr
        '
        Me.ToolTip_logErr.AutomaticDelay = 0
        Me.ToolTip_logErr.AutoPopDelay = 4000
        Me.ToolTip_logErr.InitialDelay = 0
        Me.ToolTip_logErr.IsBalloon = True
        Me.ToolTip_logErr.ReshowDelay = 0
        '
        'ToolTip_IISDetection
        '
        Me.ToolTip_IISDetection.AutomaticDelay = 0
        Me.ToolTip_IISDetection.AutoPopDelay = 4000
        Me.ToolTip_IISDetection.InitialDelay = 0
        Me.ToolTip_IISDetection.IsBalloon = True
        Me.ToolTip_IISDetection.ReshowDelay = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 303)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(518, 331)
        Me.MinimumSize = New System.Drawing.Size(518, 331)
        Me.Name = "Form_Main"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "PermFlash NTFS"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
