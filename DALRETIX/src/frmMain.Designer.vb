Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnGetCustomerInfo = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btnGetCustDownloads = New System.Windows.Forms.Button()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.btnGetModuleUpdates = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblA06 = New System.Windows.Forms.Label()
        Me.lblA05 = New System.Windows.Forms.Label()
        Me.lblA04 = New System.Windows.Forms.Label()
        Me.lblA03 = New System.Windows.Forms.Label()
        Me.lblA02 = New System.Windows.Forms.Label()
        Me.lblA01 = New System.Windows.Forms.Label()
        Me.pbA06 = New System.Windows.Forms.PictureBox()
        Me.pbA05 = New System.Windows.Forms.PictureBox()
        Me.pbA04 = New System.Windows.Forms.PictureBox()
        Me.pbA03 = New System.Windows.Forms.PictureBox()
        Me.pbA02 = New System.Windows.Forms.PictureBox()
        Me.pbA01 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblA12 = New System.Windows.Forms.Label()
        Me.lblA11 = New System.Windows.Forms.Label()
        Me.lblA10 = New System.Windows.Forms.Label()
        Me.lblA09 = New System.Windows.Forms.Label()
        Me.lblA08 = New System.Windows.Forms.Label()
        Me.lblA07 = New System.Windows.Forms.Label()
        Me.pbA12 = New System.Windows.Forms.PictureBox()
        Me.pbA11 = New System.Windows.Forms.PictureBox()
        Me.pbA10 = New System.Windows.Forms.PictureBox()
        Me.pbA09 = New System.Windows.Forms.PictureBox()
        Me.pbA08 = New System.Windows.Forms.PictureBox()
        Me.pbA07 = New System.Windows.Forms.PictureBox()
        Me.gb01 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1Icon = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pSetup = New System.Windows.Forms.Panel()
        Me.btnSetUpTest = New System.Windows.Forms.Button()
        Me.pSetupIcon = New System.Windows.Forms.PictureBox()
        Me.lblExecutable = New System.Windows.Forms.Label()
        Me.pbSetUpCorrectFolder = New System.Windows.Forms.PictureBox()
        Me.lbl = New System.Windows.Forms.Label()
        Me.lblInstalled = New System.Windows.Forms.Label()
        Me.lblInstalled0 = New System.Windows.Forms.Label()
        Me.lblRelease = New System.Windows.Forms.Label()
        Me.lblRelease0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblInstall0 = New System.Windows.Forms.Label()
        Me.rbNetwork = New System.Windows.Forms.RadioButton()
        Me.rbLocal = New System.Windows.Forms.RadioButton()
        Me.btnSetUpBrowse = New System.Windows.Forms.Button()
        Me.txtModuleLaunchFolder = New System.Windows.Forms.TextBox()
        Me.lblTooltip0 = New System.Windows.Forms.Label()
        Me.txtModuleToolTip = New System.Windows.Forms.TextBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.lblFolder0 = New System.Windows.Forms.Label()
        Me.lblModule0 = New System.Windows.Forms.Label()
        Me.lblSetupHeader = New System.Windows.Forms.Label()
        Me.btnSetUpOk = New System.Windows.Forms.Button()
        Me.btnSetUpCancel = New System.Windows.Forms.Button()
        Me.lblNotInstalled = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblLoginCopyRight = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblM01 = New System.Windows.Forms.Label()
        Me.lblM02 = New System.Windows.Forms.Label()
        Me.lblM03 = New System.Windows.Forms.Label()
        Me.lblM04 = New System.Windows.Forms.Label()
        Me.lblM05 = New System.Windows.Forms.Label()
        Me.lblM06 = New System.Windows.Forms.Label()
        Me.lblM07 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.pbCompany = New System.Windows.Forms.PictureBox()
        Me.pbM07 = New System.Windows.Forms.PictureBox()
        Me.pbM05 = New System.Windows.Forms.PictureBox()
        Me.pbM06 = New System.Windows.Forms.PictureBox()
        Me.pbM04 = New System.Windows.Forms.PictureBox()
        Me.pbM03 = New System.Windows.Forms.PictureBox()
        Me.pbM02 = New System.Windows.Forms.PictureBox()
        Me.pbM01 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.pbA06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.pbA12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA07, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb01.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Panel1Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pSetup.SuspendLayout()
        CType(Me.pSetupIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSetUpCorrectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbM01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnection
        '
        Me.lblConnection.AutoSize = True
        Me.lblConnection.Location = New System.Drawing.Point(660, 12)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(70, 13)
        Me.lblConnection.TabIndex = 71
        Me.lblConnection.Text = "? Connection"
        '
        'btnGetCustomerInfo
        '
        Me.btnGetCustomerInfo.Location = New System.Drawing.Point(957, 9)
        Me.btnGetCustomerInfo.Name = "btnGetCustomerInfo"
        Me.btnGetCustomerInfo.Size = New System.Drawing.Size(77, 43)
        Me.btnGetCustomerInfo.TabIndex = 93
        Me.btnGetCustomerInfo.Text = "Customer Info"
        Me.btnGetCustomerInfo.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(763, 9)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(188, 43)
        Me.ListBox1.TabIndex = 94
        '
        'btnGetCustDownloads
        '
        Me.btnGetCustDownloads.Location = New System.Drawing.Point(957, 61)
        Me.btnGetCustDownloads.Name = "btnGetCustDownloads"
        Me.btnGetCustDownloads.Size = New System.Drawing.Size(77, 43)
        Me.btnGetCustDownloads.TabIndex = 95
        Me.btnGetCustDownloads.Text = "Customer Downloads"
        Me.btnGetCustDownloads.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(763, 61)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(188, 43)
        Me.ListBox2.TabIndex = 96
        '
        'ListBox3
        '
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(763, 114)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(188, 43)
        Me.ListBox3.TabIndex = 97
        '
        'btnGetModuleUpdates
        '
        Me.btnGetModuleUpdates.Location = New System.Drawing.Point(957, 114)
        Me.btnGetModuleUpdates.Name = "btnGetModuleUpdates"
        Me.btnGetModuleUpdates.Size = New System.Drawing.Size(77, 43)
        Me.btnGetModuleUpdates.TabIndex = 98
        Me.btnGetModuleUpdates.Text = "Module Updates"
        Me.btnGetModuleUpdates.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 95)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(618, 159)
        Me.TabControl1.TabIndex = 102
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.lblA06)
        Me.TabPage1.Controls.Add(Me.lblA05)
        Me.TabPage1.Controls.Add(Me.lblA04)
        Me.TabPage1.Controls.Add(Me.lblA03)
        Me.TabPage1.Controls.Add(Me.lblA02)
        Me.TabPage1.Controls.Add(Me.lblA01)
        Me.TabPage1.Controls.Add(Me.pbA06)
        Me.TabPage1.Controls.Add(Me.pbA05)
        Me.TabPage1.Controls.Add(Me.pbA04)
        Me.TabPage1.Controls.Add(Me.pbA03)
        Me.TabPage1.Controls.Add(Me.pbA02)
        Me.TabPage1.Controls.Add(Me.pbA01)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(610, 133)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Modules 1"
        '
        'lblA06
        '
        Me.lblA06.Location = New System.Drawing.Point(512, 110)
        Me.lblA06.Name = "lblA06"
        Me.lblA06.Size = New System.Drawing.Size(95, 17)
        Me.lblA06.TabIndex = 113
        Me.lblA06.Text = "..."
        Me.lblA06.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA05
        '
        Me.lblA05.Location = New System.Drawing.Point(411, 110)
        Me.lblA05.Name = "lblA05"
        Me.lblA05.Size = New System.Drawing.Size(95, 17)
        Me.lblA05.TabIndex = 112
        Me.lblA05.Text = "..."
        Me.lblA05.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA04
        '
        Me.lblA04.Location = New System.Drawing.Point(309, 110)
        Me.lblA04.Name = "lblA04"
        Me.lblA04.Size = New System.Drawing.Size(95, 17)
        Me.lblA04.TabIndex = 111
        Me.lblA04.Text = "..."
        Me.lblA04.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA03
        '
        Me.lblA03.Location = New System.Drawing.Point(208, 110)
        Me.lblA03.Name = "lblA03"
        Me.lblA03.Size = New System.Drawing.Size(95, 17)
        Me.lblA03.TabIndex = 110
        Me.lblA03.Text = "..."
        Me.lblA03.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA02
        '
        Me.lblA02.Location = New System.Drawing.Point(107, 110)
        Me.lblA02.Name = "lblA02"
        Me.lblA02.Size = New System.Drawing.Size(95, 17)
        Me.lblA02.TabIndex = 109
        Me.lblA02.Text = "..."
        Me.lblA02.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA01
        '
        Me.lblA01.Location = New System.Drawing.Point(5, 110)
        Me.lblA01.Name = "lblA01"
        Me.lblA01.Size = New System.Drawing.Size(95, 17)
        Me.lblA01.TabIndex = 108
        Me.lblA01.Text = "..."
        Me.lblA01.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbA06
        '
        Me.pbA06.Location = New System.Drawing.Point(517, 6)
        Me.pbA06.Name = "pbA06"
        Me.pbA06.Size = New System.Drawing.Size(83, 100)
        Me.pbA06.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA06.TabIndex = 107
        Me.pbA06.TabStop = False
        '
        'pbA05
        '
        Me.pbA05.Location = New System.Drawing.Point(416, 6)
        Me.pbA05.Name = "pbA05"
        Me.pbA05.Size = New System.Drawing.Size(83, 100)
        Me.pbA05.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA05.TabIndex = 106
        Me.pbA05.TabStop = False
        '
        'pbA04
        '
        Me.pbA04.Location = New System.Drawing.Point(314, 6)
        Me.pbA04.Name = "pbA04"
        Me.pbA04.Size = New System.Drawing.Size(84, 100)
        Me.pbA04.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA04.TabIndex = 105
        Me.pbA04.TabStop = False
        '
        'pbA03
        '
        Me.pbA03.Location = New System.Drawing.Point(213, 6)
        Me.pbA03.Name = "pbA03"
        Me.pbA03.Size = New System.Drawing.Size(83, 100)
        Me.pbA03.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA03.TabIndex = 104
        Me.pbA03.TabStop = False
        '
        'pbA02
        '
        Me.pbA02.Location = New System.Drawing.Point(112, 6)
        Me.pbA02.Name = "pbA02"
        Me.pbA02.Size = New System.Drawing.Size(83, 100)
        Me.pbA02.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA02.TabIndex = 103
        Me.pbA02.TabStop = False
        '
        'pbA01
        '
        Me.pbA01.Location = New System.Drawing.Point(11, 6)
        Me.pbA01.Name = "pbA01"
        Me.pbA01.Size = New System.Drawing.Size(83, 100)
        Me.pbA01.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA01.TabIndex = 102
        Me.pbA01.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.lblA12)
        Me.TabPage2.Controls.Add(Me.lblA11)
        Me.TabPage2.Controls.Add(Me.lblA10)
        Me.TabPage2.Controls.Add(Me.lblA09)
        Me.TabPage2.Controls.Add(Me.lblA08)
        Me.TabPage2.Controls.Add(Me.lblA07)
        Me.TabPage2.Controls.Add(Me.pbA12)
        Me.TabPage2.Controls.Add(Me.pbA11)
        Me.TabPage2.Controls.Add(Me.pbA10)
        Me.TabPage2.Controls.Add(Me.pbA09)
        Me.TabPage2.Controls.Add(Me.pbA08)
        Me.TabPage2.Controls.Add(Me.pbA07)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(610, 133)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Modules 2"
        '
        'lblA12
        '
        Me.lblA12.Location = New System.Drawing.Point(511, 111)
        Me.lblA12.Name = "lblA12"
        Me.lblA12.Size = New System.Drawing.Size(95, 17)
        Me.lblA12.TabIndex = 119
        Me.lblA12.Text = "..."
        Me.lblA12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA11
        '
        Me.lblA11.Location = New System.Drawing.Point(409, 111)
        Me.lblA11.Name = "lblA11"
        Me.lblA11.Size = New System.Drawing.Size(95, 17)
        Me.lblA11.TabIndex = 118
        Me.lblA11.Text = "..."
        Me.lblA11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA10
        '
        Me.lblA10.Location = New System.Drawing.Point(308, 111)
        Me.lblA10.Name = "lblA10"
        Me.lblA10.Size = New System.Drawing.Size(95, 17)
        Me.lblA10.TabIndex = 117
        Me.lblA10.Text = "..."
        Me.lblA10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA09
        '
        Me.lblA09.Location = New System.Drawing.Point(206, 111)
        Me.lblA09.Name = "lblA09"
        Me.lblA09.Size = New System.Drawing.Size(95, 17)
        Me.lblA09.TabIndex = 116
        Me.lblA09.Text = "..."
        Me.lblA09.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA08
        '
        Me.lblA08.Location = New System.Drawing.Point(105, 111)
        Me.lblA08.Name = "lblA08"
        Me.lblA08.Size = New System.Drawing.Size(95, 17)
        Me.lblA08.TabIndex = 115
        Me.lblA08.Text = "..."
        Me.lblA08.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblA07
        '
        Me.lblA07.Location = New System.Drawing.Point(5, 111)
        Me.lblA07.Name = "lblA07"
        Me.lblA07.Size = New System.Drawing.Size(95, 17)
        Me.lblA07.TabIndex = 114
        Me.lblA07.Text = "..."
        Me.lblA07.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbA12
        '
        Me.pbA12.Location = New System.Drawing.Point(517, 7)
        Me.pbA12.Name = "pbA12"
        Me.pbA12.Size = New System.Drawing.Size(83, 100)
        Me.pbA12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA12.TabIndex = 113
        Me.pbA12.TabStop = False
        '
        'pbA11
        '
        Me.pbA11.Location = New System.Drawing.Point(416, 7)
        Me.pbA11.Name = "pbA11"
        Me.pbA11.Size = New System.Drawing.Size(83, 100)
        Me.pbA11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA11.TabIndex = 112
        Me.pbA11.TabStop = False
        '
        'pbA10
        '
        Me.pbA10.Location = New System.Drawing.Point(314, 7)
        Me.pbA10.Name = "pbA10"
        Me.pbA10.Size = New System.Drawing.Size(84, 100)
        Me.pbA10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA10.TabIndex = 111
        Me.pbA10.TabStop = False
        '
        'pbA09
        '
        Me.pbA09.Location = New System.Drawing.Point(213, 7)
        Me.pbA09.Name = "pbA09"
        Me.pbA09.Size = New System.Drawing.Size(83, 100)
        Me.pbA09.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA09.TabIndex = 110
        Me.pbA09.TabStop = False
        '
        'pbA08
        '
        Me.pbA08.Location = New System.Drawing.Point(112, 7)
        Me.pbA08.Name = "pbA08"
        Me.pbA08.Size = New System.Drawing.Size(83, 100)
        Me.pbA08.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA08.TabIndex = 109
        Me.pbA08.TabStop = False
        '
        'pbA07
        '
        Me.pbA07.Location = New System.Drawing.Point(11, 7)
        Me.pbA07.Name = "pbA07"
        Me.pbA07.Size = New System.Drawing.Size(83, 100)
        Me.pbA07.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbA07.TabIndex = 108
        Me.pbA07.TabStop = False
        '
        'gb01
        '
        Me.gb01.Controls.Add(Me.Panel1)
        Me.gb01.Controls.Add(Me.pSetup)
        Me.gb01.Controls.Add(Me.lblNotInstalled)
        Me.gb01.Controls.Add(Me.lblText)
        Me.gb01.Location = New System.Drawing.Point(12, 259)
        Me.gb01.Name = "gb01"
        Me.gb01.Size = New System.Drawing.Size(614, 377)
        Me.gb01.TabIndex = 103
        Me.gb01.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.Panel1Icon)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Location = New System.Drawing.Point(551, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(362, 362)
        Me.Panel1.TabIndex = 120
        '
        'Panel1Icon
        '
        Me.Panel1Icon.Location = New System.Drawing.Point(257, 6)
        Me.Panel1Icon.Name = "Panel1Icon"
        Me.Panel1Icon.Size = New System.Drawing.Size(100, 50)
        Me.Panel1Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Panel1Icon.TabIndex = 90
        Me.Panel1Icon.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 24)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Panel 1"
        '
        'pSetup
        '
        Me.pSetup.BackgroundImage = CType(resources.GetObject("pSetup.BackgroundImage"), System.Drawing.Image)
        Me.pSetup.Controls.Add(Me.btnSetUpTest)
        Me.pSetup.Controls.Add(Me.pSetupIcon)
        Me.pSetup.Controls.Add(Me.lblExecutable)
        Me.pSetup.Controls.Add(Me.pbSetUpCorrectFolder)
        Me.pSetup.Controls.Add(Me.lbl)
        Me.pSetup.Controls.Add(Me.lblInstalled)
        Me.pSetup.Controls.Add(Me.lblInstalled0)
        Me.pSetup.Controls.Add(Me.lblRelease)
        Me.pSetup.Controls.Add(Me.lblRelease0)
        Me.pSetup.Controls.Add(Me.Label2)
        Me.pSetup.Controls.Add(Me.lblInstall0)
        Me.pSetup.Controls.Add(Me.rbNetwork)
        Me.pSetup.Controls.Add(Me.rbLocal)
        Me.pSetup.Controls.Add(Me.btnSetUpBrowse)
        Me.pSetup.Controls.Add(Me.txtModuleLaunchFolder)
        Me.pSetup.Controls.Add(Me.lblTooltip0)
        Me.pSetup.Controls.Add(Me.txtModuleToolTip)
        Me.pSetup.Controls.Add(Me.lblModule)
        Me.pSetup.Controls.Add(Me.lblFolder)
        Me.pSetup.Controls.Add(Me.lblFolder0)
        Me.pSetup.Controls.Add(Me.lblModule0)
        Me.pSetup.Controls.Add(Me.lblSetupHeader)
        Me.pSetup.Controls.Add(Me.btnSetUpOk)
        Me.pSetup.Controls.Add(Me.btnSetUpCancel)
        Me.pSetup.Location = New System.Drawing.Point(94, 18)
        Me.pSetup.Name = "pSetup"
        Me.pSetup.Size = New System.Drawing.Size(362, 362)
        Me.pSetup.TabIndex = 76
        '
        'btnSetUpTest
        '
        Me.btnSetUpTest.Enabled = False
        Me.btnSetUpTest.Location = New System.Drawing.Point(53, 328)
        Me.btnSetUpTest.Name = "btnSetUpTest"
        Me.btnSetUpTest.Size = New System.Drawing.Size(70, 23)
        Me.btnSetUpTest.TabIndex = 126
        Me.btnSetUpTest.Text = "Test"
        Me.btnSetUpTest.UseVisualStyleBackColor = True
        '
        'pSetupIcon
        '
        Me.pSetupIcon.Location = New System.Drawing.Point(255, 7)
        Me.pSetupIcon.Name = "pSetupIcon"
        Me.pSetupIcon.Size = New System.Drawing.Size(100, 50)
        Me.pSetupIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pSetupIcon.TabIndex = 125
        Me.pSetupIcon.TabStop = False
        '
        'lblExecutable
        '
        Me.lblExecutable.BackColor = System.Drawing.Color.Transparent
        Me.lblExecutable.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblExecutable.Location = New System.Drawing.Point(95, 241)
        Me.lblExecutable.Name = "lblExecutable"
        Me.lblExecutable.Size = New System.Drawing.Size(248, 13)
        Me.lblExecutable.TabIndex = 69
        Me.lblExecutable.Text = "(...)"
        '
        'pbSetUpCorrectFolder
        '
        Me.pbSetUpCorrectFolder.Image = CType(resources.GetObject("pbSetUpCorrectFolder.Image"), System.Drawing.Image)
        Me.pbSetUpCorrectFolder.Location = New System.Drawing.Point(102, 297)
        Me.pbSetUpCorrectFolder.Name = "pbSetUpCorrectFolder"
        Me.pbSetUpCorrectFolder.Size = New System.Drawing.Size(17, 17)
        Me.pbSetUpCorrectFolder.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSetUpCorrectFolder.TabIndex = 68
        Me.pbSetUpCorrectFolder.TabStop = False
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.BackColor = System.Drawing.Color.Transparent
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbl.Location = New System.Drawing.Point(14, 297)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(73, 13)
        Me.lbl.TabIndex = 67
        Me.lbl.Text = "Correct Folder"
        '
        'lblInstalled
        '
        Me.lblInstalled.AutoSize = True
        Me.lblInstalled.BackColor = System.Drawing.Color.Transparent
        Me.lblInstalled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstalled.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblInstalled.Location = New System.Drawing.Point(93, 124)
        Me.lblInstalled.Name = "lblInstalled"
        Me.lblInstalled.Size = New System.Drawing.Size(16, 13)
        Me.lblInstalled.TabIndex = 66
        Me.lblInstalled.Text = "..."
        '
        'lblInstalled0
        '
        Me.lblInstalled0.AutoSize = True
        Me.lblInstalled0.BackColor = System.Drawing.Color.Transparent
        Me.lblInstalled0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstalled0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblInstalled0.Location = New System.Drawing.Point(12, 124)
        Me.lblInstalled0.Name = "lblInstalled0"
        Me.lblInstalled0.Size = New System.Drawing.Size(55, 13)
        Me.lblInstalled0.TabIndex = 65
        Me.lblInstalled0.Text = "Installed"
        '
        'lblRelease
        '
        Me.lblRelease.AutoSize = True
        Me.lblRelease.BackColor = System.Drawing.Color.Transparent
        Me.lblRelease.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelease.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRelease.Location = New System.Drawing.Point(93, 100)
        Me.lblRelease.Name = "lblRelease"
        Me.lblRelease.Size = New System.Drawing.Size(16, 13)
        Me.lblRelease.TabIndex = 64
        Me.lblRelease.Text = "..."
        '
        'lblRelease0
        '
        Me.lblRelease0.AutoSize = True
        Me.lblRelease0.BackColor = System.Drawing.Color.Transparent
        Me.lblRelease0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelease0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRelease0.Location = New System.Drawing.Point(12, 100)
        Me.lblRelease0.Name = "lblRelease0"
        Me.lblRelease0.Size = New System.Drawing.Size(57, 13)
        Me.lblRelease0.TabIndex = 63
        Me.lblRelease0.Text = "Release "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.Location = New System.Drawing.Point(13, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Browse"
        '
        'lblInstall0
        '
        Me.lblInstall0.AutoSize = True
        Me.lblInstall0.BackColor = System.Drawing.Color.Transparent
        Me.lblInstall0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstall0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblInstall0.Location = New System.Drawing.Point(13, 188)
        Me.lblInstall0.Name = "lblInstall0"
        Me.lblInstall0.Size = New System.Drawing.Size(69, 13)
        Me.lblInstall0.TabIndex = 61
        Me.lblInstall0.Text = "Installation"
        '
        'rbNetwork
        '
        Me.rbNetwork.AutoSize = True
        Me.rbNetwork.BackColor = System.Drawing.Color.Transparent
        Me.rbNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNetwork.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rbNetwork.Location = New System.Drawing.Point(200, 186)
        Me.rbNetwork.Name = "rbNetwork"
        Me.rbNetwork.Size = New System.Drawing.Size(94, 17)
        Me.rbNetwork.TabIndex = 60
        Me.rbNetwork.Text = "Network install"
        Me.rbNetwork.UseVisualStyleBackColor = False
        '
        'rbLocal
        '
        Me.rbLocal.AutoSize = True
        Me.rbLocal.BackColor = System.Drawing.Color.Transparent
        Me.rbLocal.Checked = True
        Me.rbLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLocal.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rbLocal.Location = New System.Drawing.Point(96, 186)
        Me.rbLocal.Name = "rbLocal"
        Me.rbLocal.Size = New System.Drawing.Size(80, 17)
        Me.rbLocal.TabIndex = 59
        Me.rbLocal.TabStop = True
        Me.rbLocal.Text = "Local install"
        Me.rbLocal.UseVisualStyleBackColor = False
        '
        'btnSetUpBrowse
        '
        Me.btnSetUpBrowse.Location = New System.Drawing.Point(62, 266)
        Me.btnSetUpBrowse.Name = "btnSetUpBrowse"
        Me.btnSetUpBrowse.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnSetUpBrowse.Size = New System.Drawing.Size(28, 20)
        Me.btnSetUpBrowse.TabIndex = 58
        Me.btnSetUpBrowse.Text = "..."
        Me.btnSetUpBrowse.UseVisualStyleBackColor = True
        '
        'txtModuleLaunchFolder
        '
        Me.txtModuleLaunchFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModuleLaunchFolder.ForeColor = System.Drawing.Color.MediumBlue
        Me.txtModuleLaunchFolder.Location = New System.Drawing.Point(94, 266)
        Me.txtModuleLaunchFolder.Name = "txtModuleLaunchFolder"
        Me.txtModuleLaunchFolder.Size = New System.Drawing.Size(249, 20)
        Me.txtModuleLaunchFolder.TabIndex = 57
        '
        'lblTooltip0
        '
        Me.lblTooltip0.AutoSize = True
        Me.lblTooltip0.BackColor = System.Drawing.Color.Transparent
        Me.lblTooltip0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTooltip0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTooltip0.Location = New System.Drawing.Point(13, 150)
        Me.lblTooltip0.Name = "lblTooltip0"
        Me.lblTooltip0.Size = New System.Drawing.Size(46, 13)
        Me.lblTooltip0.TabIndex = 56
        Me.lblTooltip0.Text = "Tooltip"
        '
        'txtModuleToolTip
        '
        Me.txtModuleToolTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModuleToolTip.ForeColor = System.Drawing.Color.MediumBlue
        Me.txtModuleToolTip.Location = New System.Drawing.Point(94, 147)
        Me.txtModuleToolTip.Name = "txtModuleToolTip"
        Me.txtModuleToolTip.Size = New System.Drawing.Size(250, 20)
        Me.txtModuleToolTip.TabIndex = 55
        '
        'lblModule
        '
        Me.lblModule.AutoSize = True
        Me.lblModule.BackColor = System.Drawing.Color.Transparent
        Me.lblModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblModule.Location = New System.Drawing.Point(94, 78)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(16, 13)
        Me.lblModule.TabIndex = 54
        Me.lblModule.Text = "..."
        '
        'lblFolder
        '
        Me.lblFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolder.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFolder.Location = New System.Drawing.Point(95, 217)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(248, 13)
        Me.lblFolder.TabIndex = 53
        Me.lblFolder.Text = "..."
        '
        'lblFolder0
        '
        Me.lblFolder0.AutoSize = True
        Me.lblFolder0.BackColor = System.Drawing.Color.Transparent
        Me.lblFolder0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolder0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFolder0.Location = New System.Drawing.Point(13, 216)
        Me.lblFolder0.Name = "lblFolder0"
        Me.lblFolder0.Size = New System.Drawing.Size(42, 13)
        Me.lblFolder0.TabIndex = 52
        Me.lblFolder0.Text = "Folder"
        '
        'lblModule0
        '
        Me.lblModule0.AutoSize = True
        Me.lblModule0.BackColor = System.Drawing.Color.Transparent
        Me.lblModule0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblModule0.Location = New System.Drawing.Point(13, 78)
        Me.lblModule0.Name = "lblModule0"
        Me.lblModule0.Size = New System.Drawing.Size(48, 13)
        Me.lblModule0.TabIndex = 51
        Me.lblModule0.Text = "Module"
        '
        'lblSetupHeader
        '
        Me.lblSetupHeader.AutoSize = True
        Me.lblSetupHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSetupHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetupHeader.Location = New System.Drawing.Point(10, 19)
        Me.lblSetupHeader.Name = "lblSetupHeader"
        Me.lblSetupHeader.Size = New System.Drawing.Size(148, 24)
        Me.lblSetupHeader.TabIndex = 31
        Me.lblSetupHeader.Text = "Module Setup"
        '
        'btnSetUpOk
        '
        Me.btnSetUpOk.Location = New System.Drawing.Point(165, 328)
        Me.btnSetUpOk.Name = "btnSetUpOk"
        Me.btnSetUpOk.Size = New System.Drawing.Size(75, 23)
        Me.btnSetUpOk.TabIndex = 30
        Me.btnSetUpOk.Text = "Save"
        Me.btnSetUpOk.UseVisualStyleBackColor = True
        '
        'btnSetUpCancel
        '
        Me.btnSetUpCancel.Location = New System.Drawing.Point(246, 328)
        Me.btnSetUpCancel.Name = "btnSetUpCancel"
        Me.btnSetUpCancel.Size = New System.Drawing.Size(98, 23)
        Me.btnSetUpCancel.TabIndex = 29
        Me.btnSetUpCancel.Text = "Close / Cancel"
        Me.btnSetUpCancel.UseVisualStyleBackColor = True
        '
        'lblNotInstalled
        '
        Me.lblNotInstalled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotInstalled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNotInstalled.Location = New System.Drawing.Point(16, 27)
        Me.lblNotInstalled.Name = "lblNotInstalled"
        Me.lblNotInstalled.Size = New System.Drawing.Size(585, 60)
        Me.lblNotInstalled.TabIndex = 94
        Me.lblNotInstalled.Text = "..."
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.Blue
        Me.lblText.Location = New System.Drawing.Point(16, 103)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(585, 249)
        Me.lblText.TabIndex = 93
        Me.lblText.Text = "..."
        '
        'lblLoginCopyRight
        '
        Me.lblLoginCopyRight.AutoSize = True
        Me.lblLoginCopyRight.BackColor = System.Drawing.Color.Transparent
        Me.lblLoginCopyRight.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblLoginCopyRight.Location = New System.Drawing.Point(10, 642)
        Me.lblLoginCopyRight.Name = "lblLoginCopyRight"
        Me.lblLoginCopyRight.Size = New System.Drawing.Size(232, 13)
        Me.lblLoginCopyRight.TabIndex = 107
        Me.lblLoginCopyRight.Text = "Copyright© Contoso Software  2009"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(663, 73)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 108
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'lblCompany
        '
        Me.lblCompany.Location = New System.Drawing.Point(11, 58)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(125, 23)
        Me.lblCompany.TabIndex = 109
        Me.lblCompany.Text = "..."
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM01
        '
        Me.lblM01.Location = New System.Drawing.Point(297, 58)
        Me.lblM01.Name = "lblM01"
        Me.lblM01.Size = New System.Drawing.Size(60, 30)
        Me.lblM01.TabIndex = 110
        Me.lblM01.Text = "..."
        Me.lblM01.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM02
        '
        Me.lblM02.Location = New System.Drawing.Point(226, 58)
        Me.lblM02.Name = "lblM02"
        Me.lblM02.Size = New System.Drawing.Size(60, 30)
        Me.lblM02.TabIndex = 111
        Me.lblM02.Text = "..."
        Me.lblM02.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM03
        '
        Me.lblM03.Location = New System.Drawing.Point(360, 58)
        Me.lblM03.Name = "lblM03"
        Me.lblM03.Size = New System.Drawing.Size(60, 30)
        Me.lblM03.TabIndex = 112
        Me.lblM03.Text = "..."
        Me.lblM03.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM04
        '
        Me.lblM04.Location = New System.Drawing.Point(161, 58)
        Me.lblM04.Name = "lblM04"
        Me.lblM04.Size = New System.Drawing.Size(60, 30)
        Me.lblM04.TabIndex = 113
        Me.lblM04.Text = "..."
        Me.lblM04.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM05
        '
        Me.lblM05.Location = New System.Drawing.Point(429, 58)
        Me.lblM05.Name = "lblM05"
        Me.lblM05.Size = New System.Drawing.Size(60, 30)
        Me.lblM05.TabIndex = 114
        Me.lblM05.Text = "..."
        Me.lblM05.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM06
        '
        Me.lblM06.Location = New System.Drawing.Point(498, 58)
        Me.lblM06.Name = "lblM06"
        Me.lblM06.Size = New System.Drawing.Size(60, 30)
        Me.lblM06.TabIndex = 115
        Me.lblM06.Text = "..."
        Me.lblM06.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM07
        '
        Me.lblM07.Location = New System.Drawing.Point(567, 58)
        Me.lblM07.Name = "lblM07"
        Me.lblM07.Size = New System.Drawing.Size(60, 30)
        Me.lblM07.TabIndex = 116
        Me.lblM07.Text = "..."
        Me.lblM07.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(663, 134)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 117
        Me.Button2.Text = "Update"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(663, 184)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 118
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(663, 238)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 119
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(141, 6)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(19, 49)
        Me.Button5.TabIndex = 120
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'pbCompany
        '
        Me.pbCompany.Location = New System.Drawing.Point(11, 5)
        Me.pbCompany.Name = "pbCompany"
        Me.pbCompany.Size = New System.Drawing.Size(125, 50)
        Me.pbCompany.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCompany.TabIndex = 89
        Me.pbCompany.TabStop = False
        '
        'pbM07
        '
        Me.pbM07.Location = New System.Drawing.Point(573, 5)
        Me.pbM07.Name = "pbM07"
        Me.pbM07.Size = New System.Drawing.Size(50, 50)
        Me.pbM07.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM07.TabIndex = 88
        Me.pbM07.TabStop = False
        '
        'pbM05
        '
        Me.pbM05.Location = New System.Drawing.Point(435, 5)
        Me.pbM05.Name = "pbM05"
        Me.pbM05.Size = New System.Drawing.Size(50, 50)
        Me.pbM05.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM05.TabIndex = 87
        Me.pbM05.TabStop = False
        '
        'pbM06
        '
        Me.pbM06.Location = New System.Drawing.Point(504, 5)
        Me.pbM06.Name = "pbM06"
        Me.pbM06.Size = New System.Drawing.Size(50, 50)
        Me.pbM06.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM06.TabIndex = 86
        Me.pbM06.TabStop = False
        '
        'pbM04
        '
        Me.pbM04.Location = New System.Drawing.Point(166, 5)
        Me.pbM04.Name = "pbM04"
        Me.pbM04.Size = New System.Drawing.Size(50, 50)
        Me.pbM04.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM04.TabIndex = 85
        Me.pbM04.TabStop = False
        '
        'pbM03
        '
        Me.pbM03.Location = New System.Drawing.Point(370, 5)
        Me.pbM03.Name = "pbM03"
        Me.pbM03.Size = New System.Drawing.Size(50, 50)
        Me.pbM03.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM03.TabIndex = 84
        Me.pbM03.TabStop = False
        '
        'pbM02
        '
        Me.pbM02.Location = New System.Drawing.Point(232, 5)
        Me.pbM02.Name = "pbM02"
        Me.pbM02.Size = New System.Drawing.Size(50, 50)
        Me.pbM02.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM02.TabIndex = 83
        Me.pbM02.TabStop = False
        '
        'pbM01
        '
        Me.pbM01.Location = New System.Drawing.Point(301, 5)
        Me.pbM01.Name = "pbM01"
        Me.pbM01.Size = New System.Drawing.Size(50, 50)
        Me.pbM01.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbM01.TabIndex = 77
        Me.pbM01.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(640, 658)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblM07)
        Me.Controls.Add(Me.lblM06)
        Me.Controls.Add(Me.lblM05)
        Me.Controls.Add(Me.lblM04)
        Me.Controls.Add(Me.lblM03)
        Me.Controls.Add(Me.lblM02)
        Me.Controls.Add(Me.lblM01)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblLoginCopyRight)
        Me.Controls.Add(Me.gb01)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnGetModuleUpdates)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.btnGetCustDownloads)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btnGetCustomerInfo)
        Me.Controls.Add(Me.pbCompany)
        Me.Controls.Add(Me.pbM07)
        Me.Controls.Add(Me.pbM05)
        Me.Controls.Add(Me.pbM06)
        Me.Controls.Add(Me.pbM04)
        Me.Controls.Add(Me.pbM03)
        Me.Controls.Add(Me.pbM02)
        Me.Controls.Add(Me.pbM01)
        Me.Controls.Add(Me.lblConnection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loader v2.01"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.pbA06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.pbA12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA07, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb01.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Panel1Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pSetup.ResumeLayout(False)
        Me.pSetup.PerformLayout()
        CType(Me.pSetupIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSetUpCorrectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbM01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
