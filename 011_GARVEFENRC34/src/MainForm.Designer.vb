Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tbLan = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpFixDns = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtSecDns4 = New System.Windows.Forms.TextBox()
        Me.txtSecDns3 = New System.Windows.Forms.TextBox()
        Me.txtSecDns2 = New System.Windows.Forms.TextBox()
        Me.txtPriDns4 = New System.Windows.Forms.TextBox()
        Me.txtPriDns3 = New System.Windows.Forms.TextBox()
        Me.txtPriDns2 = New System.Windows.Forms.TextBox()
        Me.txtSecDns1 = New System.Windows.Forms.TextBox()
        Me.txtPriDns1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkFixDns = New System.Windows.Forms.CheckBox()
        Me.grpFixIp = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtGW4 = New System.Windows.Forms.TextBox()
        Me.txtGW3 = New System.Windows.Forms.TextBox()
        Me.txtGW2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNetMask4 = New System.Windows.Forms.TextBox()
        Me.txtNetMask3 = New System.Windows.Forms.TextBox()
        Me.txtNetMask2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtLocIP4 = New System.Windows.Forms.TextBox()
        Me.txtLocIP3 = New System.Windows.Forms.TextBox()
        Me.txtLocIP2 = New System.Windows.Forms.TextBox()
        Me.txtGW1 = New System.Windows.Forms.TextBox()
        Me.txtNetMask1 = New System.Windows.Forms.TextBox()
        Me.txtLocIP1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkFixIp = New System.Windows.Forms.CheckBox()
        Me.grpMonLan = New System.Windows.Forms.GroupBox()
        Me.txtMonMac = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMonDns2 = New System.Windows.Forms.TextBox()
        Me.txtMonDns1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMonGW = New System.Windows.Forms.TextBox()
        Me.txtMonNetMask = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMonIP = New System.Windows.Forms.TextBox()
        Me.tbSerial = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.chkCharTmo = New System.Windows.Forms.CheckBox()
        Me.gpbDlm = New System.Windows.Forms.GroupBox()
        Me.chkStrip2 = New System.Windows.Forms.CheckBox()
        Me.chkStrip1 = New System.Windows.Forms.CheckBox()
        Me.lbDelRange2 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.nudDlmHex2 = New System.Windows.Forms.NumericUpDown()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.nudDlmHex1 = New System.Windows.Forms.NumericUpDown()
        Me.labelDlm2 = New System.Windows.Forms.Label()
        Me.radDlm12 = New System.Windows.Forms.RadioButton()
        Me.radDlm1 = New System.Windows.Forms.RadioButton()
        Me.chkDelimit = New System.Windows.Forms.CheckBox()
        Me.chkTmr = New System.Windows.Forms.CheckBox()
        Me.chkPacket = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.nudForc = New System.Windows.Forms.NumericUpDown()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.nudPakLen = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmbSIf = New System.Windows.Forms.ComboBox()
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmbDataBit = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbParity = New System.Windows.Forms.ComboBox()
        Me.cmbFlow = New System.Windows.Forms.ComboBox()
        Me.cmbStopBit = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tbNetwork = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtDataPort = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lbDatSt = New System.Windows.Forms.Label()
        Me.txtDataType = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.nudCtrlPort = New System.Windows.Forms.NumericUpDown()
        Me.tbData = New System.Windows.Forms.TabPage()
        Me.grpOther = New System.Windows.Forms.GroupBox()
        Me.lblSIM = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.lblNetworkMode = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.lblOperator = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lblRegStatus = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblLocalIP = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblSignal = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtConSt = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtRemIP = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtDevice = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtSockType = New System.Windows.Forms.TextBox()
        Me.cbxSocket = New System.Windows.Forms.ComboBox()
        Me.txtDevice1 = New System.Windows.Forms.TextBox()
        Me.lbDevice = New System.Windows.Forms.Label()
        Me.grpClient = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.nudIdle = New System.Windows.Forms.NumericUpDown()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.nudLocPort = New System.Windows.Forms.NumericUpDown()
        Me.lbLocPort = New System.Windows.Forms.Label()
        Me.lbRemPort = New System.Windows.Forms.Label()
        Me.lbHost = New System.Windows.Forms.Label()
        Me.txtHostName1 = New System.Windows.Forms.TextBox()
        Me.nudRemPort = New System.Windows.Forms.NumericUpDown()
        Me.lbSockType = New System.Windows.Forms.Label()
        Me.tbMonitor = New System.Windows.Forms.TabPage()
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.grpLog = New System.Windows.Forms.GroupBox()
        Me.txtStat = New System.Windows.Forms.TextBox()
        Me.btnClrLog = New System.Windows.Forms.Button()
        Me.btnRdLog = New System.Windows.Forms.Button()
        Me.CalibrateTab = New System.Windows.Forms.TabPage()
        Me.btnWrSerial = New System.Windows.Forms.Button()
        Me.btnWrMacAddr = New System.Windows.Forms.Button()
        Me.txtWrSerial = New System.Windows.Forms.TextBox()
        Me.txtWrMacAddr = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tpDiag = New System.Windows.Forms.TabPage()
        Me.chkAdvanced = New System.Windows.Forms.CheckBox()
        Me.grpModemCmd = New System.Windows.Forms.GroupBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.chkCR = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.txtResp = New System.Windows.Forms.TextBox()
        Me.txtCmd = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnMainFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnReboot = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnModem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsBtnRead = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnWrite = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnReboot = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnRTC = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReboot = New System.Windows.Forms.Timer(Me.components)
        Me.svRec = New System.Windows.Forms.SaveFileDialog()
        Me.opnRec = New System.Windows.Forms.OpenFileDialog()
        Me.udp_tmr = New System.Windows.Forms.Timer(Me.components)
        Me.BscSystemInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscLocalInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRemoteInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscNetworkInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscSerialInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscModemInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscScriptInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscGroupInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscDatabaseInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscDataportInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabMain.SuspendLayout()
        Me.tbLan.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpFixDns.SuspendLayout()
        Me.grpFixIp.SuspendLayout()
        Me.grpMonLan.SuspendLayout()
        Me.tbSerial.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gpbDlm.SuspendLayout()
        CType(Me.nudDlmHex2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDlmHex1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudForc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPakLen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.tbNetwork.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.nudCtrlPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbData.SuspendLayout()
        Me.grpOther.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpClient.SuspendLayout()
        CType(Me.nudIdle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLocPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRemPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMonitor.SuspendLayout()
        Me.grpLog.SuspendLayout()
        Me.CalibrateTab.SuspendLayout()
        Me.tpDiag.SuspendLayout()
        Me.grpModemCmd.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscLocalInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRemoteInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscSerialInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscModemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscScriptInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscGroupInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscDatabaseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscDataportInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tbLan)
        Me.tabMain.Controls.Add(Me.tbSerial)
        Me.tabMain.Controls.Add(Me.tbNetwork)
        Me.tabMain.Controls.Add(Me.tbData)
        Me.tabMain.Controls.Add(Me.tbMonitor)
        Me.tabMain.Controls.Add(Me.CalibrateTab)
        Me.tabMain.Controls.Add(Me.tpDiag)
        Me.tabMain.Location = New System.Drawing.Point(0, 55)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(389, 495)
        Me.tabMain.TabIndex = 0
        '
        'tbLan
        '
        Me.tbLan.Controls.Add(Me.GroupBox1)
        Me.tbLan.Controls.Add(Me.grpMonLan)
        Me.tbLan.Location = New System.Drawing.Point(4, 22)
        Me.tbLan.Name = "tbLan"
        Me.tbLan.Padding = New System.Windows.Forms.Padding(3)
        Me.tbLan.Size = New System.Drawing.Size(381, 469)
        Me.tbLan.TabIndex = 0
        Me.tbLan.Text = "LAN"
        Me.tbLan.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpFixDns)
        Me.GroupBox1.Controls.Add(Me.chkFixDns)
        Me.GroupBox1.Controls.Add(Me.grpFixIp)
        Me.GroupBox1.Controls.Add(Me.chkFixIp)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 199)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(342, 264)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "IP Setting"
        '
        'grpFixDns
        '
        Me.grpFixDns.Controls.Add(Me.Label26)
        Me.grpFixDns.Controls.Add(Me.Label25)
        Me.grpFixDns.Controls.Add(Me.Label24)
        Me.grpFixDns.Controls.Add(Me.Label23)
        Me.grpFixDns.Controls.Add(Me.Label22)
        Me.grpFixDns.Controls.Add(Me.Label21)
        Me.grpFixDns.Controls.Add(Me.txtSecDns4)
        Me.grpFixDns.Controls.Add(Me.txtSecDns3)
        Me.grpFixDns.Controls.Add(Me.txtSecDns2)
        Me.grpFixDns.Controls.Add(Me.txtPriDns4)
        Me.grpFixDns.Controls.Add(Me.txtPriDns3)
        Me.grpFixDns.Controls.Add(Me.txtPriDns2)
        Me.grpFixDns.Controls.Add(Me.txtSecDns1)
        Me.grpFixDns.Controls.Add(Me.txtPriDns1)
        Me.grpFixDns.Controls.Add(Me.Label11)
        Me.grpFixDns.Controls.Add(Me.Label10)
        Me.grpFixDns.Enabled = False
        Me.grpFixDns.Location = New System.Drawing.Point(41, 181)
        Me.grpFixDns.Name = "grpFixDns"
        Me.grpFixDns.Size = New System.Drawing.Size(281, 73)
        Me.grpFixDns.TabIndex = 3
        Me.grpFixDns.TabStop = False
        Me.grpFixDns.Text = "DNS"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label26.Location = New System.Drawing.Point(232, 40)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(11, 16)
        Me.Label26.TabIndex = 22
        Me.Label26.Text = "."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label25.Location = New System.Drawing.Point(193, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(11, 16)
        Me.Label25.TabIndex = 21
        Me.Label25.Text = "."
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.Location = New System.Drawing.Point(155, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(11, 16)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.Location = New System.Drawing.Point(232, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(11, 16)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.Location = New System.Drawing.Point(193, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(11, 16)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.Location = New System.Drawing.Point(155, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(11, 16)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "."
        '
        'txtSecDns4
        '
        Me.txtSecDns4.Location = New System.Drawing.Point(244, 38)
        Me.txtSecDns4.Name = "txtSecDns4"
        Me.txtSecDns4.Size = New System.Drawing.Size(26, 20)
        Me.txtSecDns4.TabIndex = 28
        Me.txtSecDns4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSecDns3
        '
        Me.txtSecDns3.Location = New System.Drawing.Point(204, 38)
        Me.txtSecDns3.Name = "txtSecDns3"
        Me.txtSecDns3.Size = New System.Drawing.Size(26, 20)
        Me.txtSecDns3.TabIndex = 27
        Me.txtSecDns3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSecDns2
        '
        Me.txtSecDns2.Location = New System.Drawing.Point(166, 38)
        Me.txtSecDns2.Name = "txtSecDns2"
        Me.txtSecDns2.Size = New System.Drawing.Size(26, 20)
        Me.txtSecDns2.TabIndex = 26
        Me.txtSecDns2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPriDns4
        '
        Me.txtPriDns4.Location = New System.Drawing.Point(244, 13)
        Me.txtPriDns4.Name = "txtPriDns4"
        Me.txtPriDns4.Size = New System.Drawing.Size(26, 20)
        Me.txtPriDns4.TabIndex = 24
        Me.txtPriDns4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPriDns3
        '
        Me.txtPriDns3.Location = New System.Drawing.Point(204, 13)
        Me.txtPriDns3.Name = "txtPriDns3"
        Me.txtPriDns3.Size = New System.Drawing.Size(26, 20)
        Me.txtPriDns3.TabIndex = 23
        Me.txtPriDns3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPriDns2
        '
        Me.txtPriDns2.Location = New System.Drawing.Point(166, 13)
        Me.txtPriDns2.Name = "txtPriDns2"
        Me.txtPriDns2.Size = New System.Drawing.Size(26, 20)
        Me.txtPriDns2.TabIndex = 22
        Me.txtPriDns2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSecDns1
        '
        Me.txtSecDns1.Location = New System.Drawing.Point(129, 38)
        Me.txtSecDns1.Name = "txtSecDns1"
        Me.txtSecDns1.Size = New System.Drawing.Size(26, 20)
        Me.txtSecDns1.TabIndex = 25
        Me.txtSecDns1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPriDns1
        '
        Me.txtPriDns1.Location = New System.Drawing.Point(129, 13)
        Me.txtPriDns1.Name = "txtPriDns1"
        Me.txtPriDns1.Size = New System.Drawing.Size(26, 20)
        Me.txtPriDns1.TabIndex = 21
        Me.txtPriDns1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(32, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Secondary DNS"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(32, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Primary DNS"
        '
        'chkFixDns
        '
        Me.chkFixDns.AutoSize = True
        Me.chkFixDns.Location = New System.Drawing.Point(43, 158)
        Me.chkFixDns.Name = "chkFixDns"
        Me.chkFixDns.Size = New System.Drawing.Size(213, 17)
        Me.chkFixDns.TabIndex = 2
        Me.chkFixDns.Text = "Fix DNS (If not, obtain IP automatically.)"
        Me.chkFixDns.UseVisualStyleBackColor = True
        '
        'grpFixIp
        '
        Me.grpFixIp.Controls.Add(Me.Label20)
        Me.grpFixIp.Controls.Add(Me.Label19)
        Me.grpFixIp.Controls.Add(Me.Label18)
        Me.grpFixIp.Controls.Add(Me.txtGW4)
        Me.grpFixIp.Controls.Add(Me.txtGW3)
        Me.grpFixIp.Controls.Add(Me.txtGW2)
        Me.grpFixIp.Controls.Add(Me.Label17)
        Me.grpFixIp.Controls.Add(Me.Label16)
        Me.grpFixIp.Controls.Add(Me.txtNetMask4)
        Me.grpFixIp.Controls.Add(Me.txtNetMask3)
        Me.grpFixIp.Controls.Add(Me.txtNetMask2)
        Me.grpFixIp.Controls.Add(Me.Label15)
        Me.grpFixIp.Controls.Add(Me.Label14)
        Me.grpFixIp.Controls.Add(Me.Label13)
        Me.grpFixIp.Controls.Add(Me.Label12)
        Me.grpFixIp.Controls.Add(Me.txtLocIP4)
        Me.grpFixIp.Controls.Add(Me.txtLocIP3)
        Me.grpFixIp.Controls.Add(Me.txtLocIP2)
        Me.grpFixIp.Controls.Add(Me.txtGW1)
        Me.grpFixIp.Controls.Add(Me.txtNetMask1)
        Me.grpFixIp.Controls.Add(Me.txtLocIP1)
        Me.grpFixIp.Controls.Add(Me.Label7)
        Me.grpFixIp.Controls.Add(Me.Label8)
        Me.grpFixIp.Controls.Add(Me.Label9)
        Me.grpFixIp.Enabled = False
        Me.grpFixIp.Location = New System.Drawing.Point(41, 44)
        Me.grpFixIp.Name = "grpFixIp"
        Me.grpFixIp.Size = New System.Drawing.Size(281, 108)
        Me.grpFixIp.TabIndex = 1
        Me.grpFixIp.TabStop = False
        Me.grpFixIp.Text = "IP Address"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.Location = New System.Drawing.Point(232, 76)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 16)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(193, 76)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(11, 16)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.Location = New System.Drawing.Point(155, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(11, 16)
        Me.Label18.TabIndex = 26
        Me.Label18.Text = "."
        '
        'txtGW4
        '
        Me.txtGW4.Location = New System.Drawing.Point(244, 74)
        Me.txtGW4.Name = "txtGW4"
        Me.txtGW4.Size = New System.Drawing.Size(26, 20)
        Me.txtGW4.TabIndex = 20
        Me.txtGW4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGW3
        '
        Me.txtGW3.Location = New System.Drawing.Point(204, 74)
        Me.txtGW3.Name = "txtGW3"
        Me.txtGW3.Size = New System.Drawing.Size(26, 20)
        Me.txtGW3.TabIndex = 19
        Me.txtGW3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGW2
        '
        Me.txtGW2.Location = New System.Drawing.Point(166, 74)
        Me.txtGW2.Name = "txtGW2"
        Me.txtGW2.Size = New System.Drawing.Size(26, 20)
        Me.txtGW2.TabIndex = 18
        Me.txtGW2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.Location = New System.Drawing.Point(232, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(11, 16)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.Location = New System.Drawing.Point(193, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(11, 16)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "."
        '
        'txtNetMask4
        '
        Me.txtNetMask4.Location = New System.Drawing.Point(244, 48)
        Me.txtNetMask4.MaxLength = 3
        Me.txtNetMask4.Name = "txtNetMask4"
        Me.txtNetMask4.Size = New System.Drawing.Size(26, 20)
        Me.txtNetMask4.TabIndex = 16
        Me.txtNetMask4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNetMask3
        '
        Me.txtNetMask3.Location = New System.Drawing.Point(204, 48)
        Me.txtNetMask3.MaxLength = 3
        Me.txtNetMask3.Name = "txtNetMask3"
        Me.txtNetMask3.Size = New System.Drawing.Size(26, 20)
        Me.txtNetMask3.TabIndex = 15
        Me.txtNetMask3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNetMask2
        '
        Me.txtNetMask2.Location = New System.Drawing.Point(166, 48)
        Me.txtNetMask2.MaxLength = 3
        Me.txtNetMask2.Name = "txtNetMask2"
        Me.txtNetMask2.Size = New System.Drawing.Size(26, 20)
        Me.txtNetMask2.TabIndex = 14
        Me.txtNetMask2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.Location = New System.Drawing.Point(155, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(11, 16)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.Location = New System.Drawing.Point(231, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(11, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.Location = New System.Drawing.Point(193, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 16)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.Location = New System.Drawing.Point(155, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(11, 16)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "."
        '
        'txtLocIP4
        '
        Me.txtLocIP4.Location = New System.Drawing.Point(244, 22)
        Me.txtLocIP4.MaxLength = 3
        Me.txtLocIP4.Name = "txtLocIP4"
        Me.txtLocIP4.Size = New System.Drawing.Size(26, 20)
        Me.txtLocIP4.TabIndex = 12
        Me.txtLocIP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLocIP3
        '
        Me.txtLocIP3.Location = New System.Drawing.Point(204, 22)
        Me.txtLocIP3.MaxLength = 3
        Me.txtLocIP3.Name = "txtLocIP3"
        Me.txtLocIP3.Size = New System.Drawing.Size(26, 20)
        Me.txtLocIP3.TabIndex = 11
        Me.txtLocIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLocIP2
        '
        Me.txtLocIP2.Location = New System.Drawing.Point(166, 22)
        Me.txtLocIP2.MaxLength = 3
        Me.txtLocIP2.Name = "txtLocIP2"
        Me.txtLocIP2.Size = New System.Drawing.Size(26, 20)
        Me.txtLocIP2.TabIndex = 10
        Me.txtLocIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGW1
        '
        Me.txtGW1.Location = New System.Drawing.Point(129, 74)
        Me.txtGW1.Name = "txtGW1"
        Me.txtGW1.Size = New System.Drawing.Size(26, 20)
        Me.txtGW1.TabIndex = 17
        Me.txtGW1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNetMask1
        '
        Me.txtNetMask1.Location = New System.Drawing.Point(129, 48)
        Me.txtNetMask1.Name = "txtNetMask1"
        Me.txtNetMask1.Size = New System.Drawing.Size(26, 20)
        Me.txtNetMask1.TabIndex = 13
        Me.txtNetMask1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLocIP1
        '
        Me.txtLocIP1.Location = New System.Drawing.Point(129, 22)
        Me.txtLocIP1.MaxLength = 3
        Me.txtLocIP1.Name = "txtLocIP1"
        Me.txtLocIP1.Size = New System.Drawing.Size(26, 20)
        Me.txtLocIP1.TabIndex = 9
        Me.txtLocIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(32, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Default Gateway"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(32, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Subnet Mask"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(32, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "IP Address"
        '
        'chkFixIp
        '
        Me.chkFixIp.AutoSize = True
        Me.chkFixIp.Location = New System.Drawing.Point(41, 20)
        Me.chkFixIp.Name = "chkFixIp"
        Me.chkFixIp.Size = New System.Drawing.Size(241, 17)
        Me.chkFixIp.TabIndex = 0
        Me.chkFixIp.Text = "Fix IP Address (If not, obtain IP automatically.)"
        Me.chkFixIp.UseVisualStyleBackColor = True
        '
        'grpMonLan
        '
        Me.grpMonLan.Controls.Add(Me.txtMonMac)
        Me.grpMonLan.Controls.Add(Me.Label6)
        Me.grpMonLan.Controls.Add(Me.Label5)
        Me.grpMonLan.Controls.Add(Me.txtMonDns2)
        Me.grpMonLan.Controls.Add(Me.txtMonDns1)
        Me.grpMonLan.Controls.Add(Me.Label4)
        Me.grpMonLan.Controls.Add(Me.txtMonGW)
        Me.grpMonLan.Controls.Add(Me.txtMonNetMask)
        Me.grpMonLan.Controls.Add(Me.Label3)
        Me.grpMonLan.Controls.Add(Me.Label2)
        Me.grpMonLan.Controls.Add(Me.Label1)
        Me.grpMonLan.Controls.Add(Me.txtMonIP)
        Me.grpMonLan.Location = New System.Drawing.Point(20, 6)
        Me.grpMonLan.Name = "grpMonLan"
        Me.grpMonLan.Size = New System.Drawing.Size(343, 186)
        Me.grpMonLan.TabIndex = 2
        Me.grpMonLan.TabStop = False
        Me.grpMonLan.Text = "Connection Status"
        '
        'txtMonMac
        '
        Me.txtMonMac.Location = New System.Drawing.Point(171, 24)
        Me.txtMonMac.Name = "txtMonMac"
        Me.txtMonMac.ReadOnly = True
        Me.txtMonMac.Size = New System.Drawing.Size(130, 20)
        Me.txtMonMac.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "MAC Address"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 157)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Secondary DNS"
        '
        'txtMonDns2
        '
        Me.txtMonDns2.Location = New System.Drawing.Point(171, 154)
        Me.txtMonDns2.Name = "txtMonDns2"
        Me.txtMonDns2.ReadOnly = True
        Me.txtMonDns2.Size = New System.Drawing.Size(130, 20)
        Me.txtMonDns2.TabIndex = 8
        '
        'txtMonDns1
        '
        Me.txtMonDns1.Location = New System.Drawing.Point(171, 128)
        Me.txtMonDns1.Name = "txtMonDns1"
        Me.txtMonDns1.ReadOnly = True
        Me.txtMonDns1.Size = New System.Drawing.Size(130, 20)
        Me.txtMonDns1.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Primary DNS"
        '
        'txtMonGW
        '
        Me.txtMonGW.Location = New System.Drawing.Point(171, 102)
        Me.txtMonGW.Name = "txtMonGW"
        Me.txtMonGW.ReadOnly = True
        Me.txtMonGW.Size = New System.Drawing.Size(130, 20)
        Me.txtMonGW.TabIndex = 5
        '
        'txtMonNetMask
        '
        Me.txtMonNetMask.Location = New System.Drawing.Point(171, 76)
        Me.txtMonNetMask.Name = "txtMonNetMask"
        Me.txtMonNetMask.ReadOnly = True
        Me.txtMonNetMask.Size = New System.Drawing.Size(130, 20)
        Me.txtMonNetMask.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Default Gateway"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Subnet Mask"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "IP Address"
        '
        'txtMonIP
        '
        Me.txtMonIP.Location = New System.Drawing.Point(171, 50)
        Me.txtMonIP.Name = "txtMonIP"
        Me.txtMonIP.ReadOnly = True
        Me.txtMonIP.Size = New System.Drawing.Size(130, 20)
        Me.txtMonIP.TabIndex = 1
        '
        'tbSerial
        '
        Me.tbSerial.Controls.Add(Me.GroupBox3)
        Me.tbSerial.Controls.Add(Me.GroupBox2)
        Me.tbSerial.Location = New System.Drawing.Point(4, 22)
        Me.tbSerial.Name = "tbSerial"
        Me.tbSerial.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSerial.Size = New System.Drawing.Size(381, 469)
        Me.tbSerial.TabIndex = 1
        Me.tbSerial.Text = "Serial"
        Me.tbSerial.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.chkCharTmo)
        Me.GroupBox3.Controls.Add(Me.gpbDlm)
        Me.GroupBox3.Controls.Add(Me.chkDelimit)
        Me.GroupBox3.Controls.Add(Me.chkTmr)
        Me.GroupBox3.Controls.Add(Me.chkPacket)
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.nudForc)
        Me.GroupBox3.Controls.Add(Me.Label72)
        Me.GroupBox3.Controls.Add(Me.Label74)
        Me.GroupBox3.Controls.Add(Me.Label73)
        Me.GroupBox3.Controls.Add(Me.nudPakLen)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 158)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(358, 290)
        Me.GroupBox3.TabIndex = 231
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Packet Control"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(78, 23)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(172, 13)
        Me.Label41.TabIndex = 231
        Me.Label41.Text = "Character Timeout (3.5 Characters)"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkCharTmo
        '
        Me.chkCharTmo.AutoSize = True
        Me.chkCharTmo.Location = New System.Drawing.Point(13, 22)
        Me.chkCharTmo.Name = "chkCharTmo"
        Me.chkCharTmo.Size = New System.Drawing.Size(59, 17)
        Me.chkCharTmo.TabIndex = 230
        Me.chkCharTmo.Text = "Enable"
        Me.chkCharTmo.UseVisualStyleBackColor = True
        '
        'gpbDlm
        '
        Me.gpbDlm.BackColor = System.Drawing.Color.Transparent
        Me.gpbDlm.Controls.Add(Me.chkStrip2)
        Me.gpbDlm.Controls.Add(Me.chkStrip1)
        Me.gpbDlm.Controls.Add(Me.lbDelRange2)
        Me.gpbDlm.Controls.Add(Me.Label27)
        Me.gpbDlm.Controls.Add(Me.Label46)
        Me.gpbDlm.Controls.Add(Me.nudDlmHex2)
        Me.gpbDlm.Controls.Add(Me.Label47)
        Me.gpbDlm.Controls.Add(Me.nudDlmHex1)
        Me.gpbDlm.Controls.Add(Me.labelDlm2)
        Me.gpbDlm.Controls.Add(Me.radDlm12)
        Me.gpbDlm.Controls.Add(Me.radDlm1)
        Me.gpbDlm.Enabled = False
        Me.gpbDlm.ForeColor = System.Drawing.Color.Blue
        Me.gpbDlm.Location = New System.Drawing.Point(13, 139)
        Me.gpbDlm.Name = "gpbDlm"
        Me.gpbDlm.Size = New System.Drawing.Size(330, 132)
        Me.gpbDlm.TabIndex = 221
        Me.gpbDlm.TabStop = False
        Me.gpbDlm.Text = "Delimiter"
        '
        'chkStrip2
        '
        Me.chkStrip2.AutoSize = True
        Me.chkStrip2.ForeColor = System.Drawing.Color.Black
        Me.chkStrip2.Location = New System.Drawing.Point(245, 92)
        Me.chkStrip2.Name = "chkStrip2"
        Me.chkStrip2.Size = New System.Drawing.Size(56, 17)
        Me.chkStrip2.TabIndex = 229
        Me.chkStrip2.Text = "Strip 2"
        Me.chkStrip2.UseVisualStyleBackColor = True
        Me.chkStrip2.Visible = False
        '
        'chkStrip1
        '
        Me.chkStrip1.AutoSize = True
        Me.chkStrip1.ForeColor = System.Drawing.Color.Black
        Me.chkStrip1.Location = New System.Drawing.Point(245, 64)
        Me.chkStrip1.Name = "chkStrip1"
        Me.chkStrip1.Size = New System.Drawing.Size(56, 17)
        Me.chkStrip1.TabIndex = 228
        Me.chkStrip1.Text = "Strip 1"
        Me.chkStrip1.UseVisualStyleBackColor = True
        '
        'lbDelRange2
        '
        Me.lbDelRange2.AutoSize = True
        Me.lbDelRange2.ForeColor = System.Drawing.Color.Blue
        Me.lbDelRange2.Location = New System.Drawing.Point(183, 94)
        Me.lbDelRange2.Name = "lbDelRange2"
        Me.lbDelRange2.Size = New System.Drawing.Size(46, 13)
        Me.lbDelRange2.TabIndex = 206
        Me.lbDelRange2.Text = "(00 - FF)"
        Me.lbDelRange2.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(183, 65)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(46, 13)
        Me.Label27.TabIndex = 205
        Me.Label27.Text = "(00 - FF)"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(17, 34)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(69, 13)
        Me.Label46.TabIndex = 88
        Me.Label46.Text = "Delimiter Use"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudDlmHex2
        '
        Me.nudDlmHex2.Hexadecimal = True
        Me.nudDlmHex2.Location = New System.Drawing.Point(122, 92)
        Me.nudDlmHex2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDlmHex2.Name = "nudDlmHex2"
        Me.nudDlmHex2.Size = New System.Drawing.Size(47, 20)
        Me.nudDlmHex2.TabIndex = 87
        Me.nudDlmHex2.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(17, 65)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(84, 13)
        Me.Label47.TabIndex = 84
        Me.Label47.Text = "Delimiter 1 (Hex)"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudDlmHex1
        '
        Me.nudDlmHex1.Hexadecimal = True
        Me.nudDlmHex1.Location = New System.Drawing.Point(122, 61)
        Me.nudDlmHex1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDlmHex1.Name = "nudDlmHex1"
        Me.nudDlmHex1.Size = New System.Drawing.Size(47, 20)
        Me.nudDlmHex1.TabIndex = 85
        '
        'labelDlm2
        '
        Me.labelDlm2.AutoSize = True
        Me.labelDlm2.ForeColor = System.Drawing.Color.Black
        Me.labelDlm2.Location = New System.Drawing.Point(17, 96)
        Me.labelDlm2.Name = "labelDlm2"
        Me.labelDlm2.Size = New System.Drawing.Size(84, 13)
        Me.labelDlm2.TabIndex = 86
        Me.labelDlm2.Text = "Delimiter 2 (Hex)"
        Me.labelDlm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelDlm2.Visible = False
        '
        'radDlm12
        '
        Me.radDlm12.AutoSize = True
        Me.radDlm12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radDlm12.Location = New System.Drawing.Point(212, 32)
        Me.radDlm12.Name = "radDlm12"
        Me.radDlm12.Size = New System.Drawing.Size(92, 17)
        Me.radDlm12.TabIndex = 1
        Me.radDlm12.Text = "Delimiter 1 && 2"
        Me.radDlm12.UseVisualStyleBackColor = True
        '
        'radDlm1
        '
        Me.radDlm1.AutoSize = True
        Me.radDlm1.Checked = True
        Me.radDlm1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radDlm1.Location = New System.Drawing.Point(124, 32)
        Me.radDlm1.Name = "radDlm1"
        Me.radDlm1.Size = New System.Drawing.Size(74, 17)
        Me.radDlm1.TabIndex = 0
        Me.radDlm1.TabStop = True
        Me.radDlm1.Text = "Delimiter 1"
        Me.radDlm1.UseVisualStyleBackColor = True
        '
        'chkDelimit
        '
        Me.chkDelimit.AutoSize = True
        Me.chkDelimit.Location = New System.Drawing.Point(13, 109)
        Me.chkDelimit.Name = "chkDelimit"
        Me.chkDelimit.Size = New System.Drawing.Size(59, 17)
        Me.chkDelimit.TabIndex = 229
        Me.chkDelimit.Text = "Enable"
        Me.chkDelimit.UseVisualStyleBackColor = True
        '
        'chkTmr
        '
        Me.chkTmr.AutoSize = True
        Me.chkTmr.Location = New System.Drawing.Point(13, 51)
        Me.chkTmr.Name = "chkTmr"
        Me.chkTmr.Size = New System.Drawing.Size(59, 17)
        Me.chkTmr.TabIndex = 228
        Me.chkTmr.Text = "Enable"
        Me.chkTmr.UseVisualStyleBackColor = True
        '
        'chkPacket
        '
        Me.chkPacket.AutoSize = True
        Me.chkPacket.Location = New System.Drawing.Point(13, 80)
        Me.chkPacket.Name = "chkPacket"
        Me.chkPacket.Size = New System.Drawing.Size(59, 17)
        Me.chkPacket.TabIndex = 227
        Me.chkPacket.Text = "Enable"
        Me.chkPacket.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(78, 53)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 13)
        Me.Label50.TabIndex = 219
        Me.Label50.Text = "Force Transmit"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(78, 83)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(77, 13)
        Me.Label49.TabIndex = 223
        Me.Label49.Text = "Packet Length"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudForc
        '
        Me.nudForc.Enabled = False
        Me.nudForc.Location = New System.Drawing.Point(178, 51)
        Me.nudForc.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudForc.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudForc.Name = "nudForc"
        Me.nudForc.Size = New System.Drawing.Size(59, 20)
        Me.nudForc.TabIndex = 220
        Me.nudForc.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.ForeColor = System.Drawing.Color.DarkRed
        Me.Label72.Location = New System.Drawing.Point(251, 53)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(92, 13)
        Me.Label72.TabIndex = 222
        Me.Label72.Text = "msec (10 - 65535)"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(78, 110)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(83, 13)
        Me.Label74.TabIndex = 226
        Me.Label74.Text = "Delimiter Control"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.DarkRed
        Me.Label73.Location = New System.Drawing.Point(251, 83)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(80, 13)
        Me.Label73.TabIndex = 225
        Me.Label73.Text = "bytes (1 - 1024)"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudPakLen
        '
        Me.nudPakLen.Enabled = False
        Me.nudPakLen.Location = New System.Drawing.Point(178, 81)
        Me.nudPakLen.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudPakLen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPakLen.Name = "nudPakLen"
        Me.nudPakLen.Size = New System.Drawing.Size(59, 20)
        Me.nudPakLen.TabIndex = 224
        Me.nudPakLen.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.cmbSIf)
        Me.GroupBox2.Controls.Add(Me.cmbBaudRate)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.cmbDataBit)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.cmbParity)
        Me.GroupBox2.Controls.Add(Me.cmbFlow)
        Me.GroupBox2.Controls.Add(Me.cmbStopBit)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 146)
        Me.GroupBox2.TabIndex = 230
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serial Setting"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(218, 114)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox1.TabIndex = 104
        Me.CheckBox1.Text = "RS-232"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(14, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 13)
        Me.Label36.TabIndex = 96
        Me.Label36.Text = "Baud Rate"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSIf
        '
        Me.cmbSIf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSIf.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSIf.FormattingEnabled = True
        Me.cmbSIf.Items.AddRange(New Object() {"RS-422", "RS-485"})
        Me.cmbSIf.Location = New System.Drawing.Point(111, 110)
        Me.cmbSIf.Name = "cmbSIf"
        Me.cmbSIf.Size = New System.Drawing.Size(74, 21)
        Me.cmbSIf.TabIndex = 102
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"4800", "9600", "19200", "38400", "57600", "115200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(111, 17)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(74, 21)
        Me.cmbBaudRate.TabIndex = 92
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(14, 113)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 13)
        Me.Label37.TabIndex = 103
        Me.Label37.Text = "Serial Interface"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDataBit
        '
        Me.cmbDataBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataBit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDataBit.FormattingEnabled = True
        Me.cmbDataBit.Items.AddRange(New Object() {"7 Bit", "8 Bit"})
        Me.cmbDataBit.Location = New System.Drawing.Point(278, 17)
        Me.cmbDataBit.Name = "cmbDataBit"
        Me.cmbDataBit.Size = New System.Drawing.Size(59, 21)
        Me.cmbDataBit.TabIndex = 93
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(14, 82)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(29, 13)
        Me.Label38.TabIndex = 101
        Me.Label38.Text = "Flow"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbParity
        '
        Me.cmbParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbParity.FormattingEnabled = True
        Me.cmbParity.Items.AddRange(New Object() {"None", "Odd", "Even"})
        Me.cmbParity.Location = New System.Drawing.Point(111, 48)
        Me.cmbParity.Name = "cmbParity"
        Me.cmbParity.Size = New System.Drawing.Size(74, 21)
        Me.cmbParity.TabIndex = 94
        '
        'cmbFlow
        '
        Me.cmbFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFlow.FormattingEnabled = True
        Me.cmbFlow.Items.AddRange(New Object() {"None", "XOnXOff", "Hardware"})
        Me.cmbFlow.Location = New System.Drawing.Point(111, 79)
        Me.cmbFlow.Name = "cmbFlow"
        Me.cmbFlow.Size = New System.Drawing.Size(74, 21)
        Me.cmbFlow.TabIndex = 100
        '
        'cmbStopBit
        '
        Me.cmbStopBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStopBit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbStopBit.FormattingEnabled = True
        Me.cmbStopBit.Items.AddRange(New Object() {"1 Bit", "2 Bit"})
        Me.cmbStopBit.Location = New System.Drawing.Point(278, 46)
        Me.cmbStopBit.Name = "cmbStopBit"
        Me.cmbStopBit.Size = New System.Drawing.Size(59, 21)
        Me.cmbStopBit.TabIndex = 95
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(215, 49)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(44, 13)
        Me.Label39.TabIndex = 99
        Me.Label39.Text = "Stop Bit"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(215, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(50, 13)
        Me.Label40.TabIndex = 97
        Me.Label40.Text = "Data Bits"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(14, 51)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(33, 13)
        Me.Label44.TabIndex = 98
        Me.Label44.Text = "Parity"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbNetwork
        '
        Me.tbNetwork.Controls.Add(Me.GroupBox5)
        Me.tbNetwork.Controls.Add(Me.GroupBox4)
        Me.tbNetwork.Location = New System.Drawing.Point(4, 22)
        Me.tbNetwork.Name = "tbNetwork"
        Me.tbNetwork.Size = New System.Drawing.Size(381, 469)
        Me.tbNetwork.TabIndex = 2
        Me.tbNetwork.Text = "Network"
        Me.tbNetwork.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDataPort)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.lbDatSt)
        Me.GroupBox5.Controls.Add(Me.txtDataType)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 194)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(363, 129)
        Me.GroupBox5.TabIndex = 111
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Data Port"
        '
        'txtDataPort
        '
        Me.txtDataPort.Location = New System.Drawing.Point(122, 58)
        Me.txtDataPort.Name = "txtDataPort"
        Me.txtDataPort.ReadOnly = True
        Me.txtDataPort.Size = New System.Drawing.Size(66, 20)
        Me.txtDataPort.TabIndex = 89
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(188, 55)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(0, 13)
        Me.Label35.TabIndex = 87
        '
        'lbDatSt
        '
        Me.lbDatSt.AutoSize = True
        Me.lbDatSt.Location = New System.Drawing.Point(26, 94)
        Me.lbDatSt.Name = "lbDatSt"
        Me.lbDatSt.Size = New System.Drawing.Size(37, 13)
        Me.lbDatSt.TabIndex = 86
        Me.lbDatSt.Text = "Status"
        '
        'txtDataType
        '
        Me.txtDataType.Location = New System.Drawing.Point(122, 23)
        Me.txtDataType.MaxLength = 32
        Me.txtDataType.Name = "txtDataType"
        Me.txtDataType.ReadOnly = True
        Me.txtDataType.Size = New System.Drawing.Size(163, 20)
        Me.txtDataType.TabIndex = 85
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(75, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 13)
        Me.Label28.TabIndex = 82
        Me.Label28.Text = "Port"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(23, 26)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(68, 13)
        Me.Label29.TabIndex = 80
        Me.Label29.Text = "Socket Type"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label58)
        Me.GroupBox4.Controls.Add(Me.Label59)
        Me.GroupBox4.Controls.Add(Me.txtHostName)
        Me.GroupBox4.Controls.Add(Me.nudCtrlPort)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 57)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(363, 118)
        Me.GroupBox4.TabIndex = 110
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Control Port"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(75, 60)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(26, 13)
        Me.Label58.TabIndex = 82
        Me.Label58.Text = "Port"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(23, 26)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(78, 13)
        Me.Label59.TabIndex = 80
        Me.Label59.Text = "IP / HostName"
        '
        'txtHostName
        '
        Me.txtHostName.Location = New System.Drawing.Point(122, 23)
        Me.txtHostName.MaxLength = 32
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(163, 20)
        Me.txtHostName.TabIndex = 84
        '
        'nudCtrlPort
        '
        Me.nudCtrlPort.Location = New System.Drawing.Point(122, 58)
        Me.nudCtrlPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudCtrlPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCtrlPort.Name = "nudCtrlPort"
        Me.nudCtrlPort.Size = New System.Drawing.Size(66, 20)
        Me.nudCtrlPort.TabIndex = 83
        Me.nudCtrlPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tbData
        '
        Me.tbData.Controls.Add(Me.grpOther)
        Me.tbData.Controls.Add(Me.GroupBox6)
        Me.tbData.Controls.Add(Me.txtDevice)
        Me.tbData.Controls.Add(Me.Label30)
        Me.tbData.Controls.Add(Me.txtSockType)
        Me.tbData.Controls.Add(Me.cbxSocket)
        Me.tbData.Controls.Add(Me.txtDevice1)
        Me.tbData.Controls.Add(Me.lbDevice)
        Me.tbData.Controls.Add(Me.grpClient)
        Me.tbData.Controls.Add(Me.lbSockType)
        Me.tbData.Location = New System.Drawing.Point(4, 22)
        Me.tbData.Name = "tbData"
        Me.tbData.Size = New System.Drawing.Size(381, 469)
        Me.tbData.TabIndex = 5
        Me.tbData.Text = "Network"
        Me.tbData.UseVisualStyleBackColor = True
        '
        'grpOther
        '
        Me.grpOther.Controls.Add(Me.lblSIM)
        Me.grpOther.Controls.Add(Me.Label62)
        Me.grpOther.Controls.Add(Me.Label55)
        Me.grpOther.Controls.Add(Me.Label53)
        Me.grpOther.Controls.Add(Me.lblNetworkMode)
        Me.grpOther.Controls.Add(Me.Label56)
        Me.grpOther.Controls.Add(Me.lblOperator)
        Me.grpOther.Controls.Add(Me.Label54)
        Me.grpOther.Controls.Add(Me.lblRegStatus)
        Me.grpOther.Controls.Add(Me.Label52)
        Me.grpOther.Controls.Add(Me.lblLocalIP)
        Me.grpOther.Controls.Add(Me.Label51)
        Me.grpOther.Controls.Add(Me.lblSignal)
        Me.grpOther.Location = New System.Drawing.Point(9, 303)
        Me.grpOther.Name = "grpOther"
        Me.grpOther.Size = New System.Drawing.Size(362, 155)
        Me.grpOther.TabIndex = 122
        Me.grpOther.TabStop = False
        Me.grpOther.Text = "Cellular Information"
        '
        'lblSIM
        '
        Me.lblSIM.BackColor = System.Drawing.SystemColors.Control
        Me.lblSIM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSIM.Location = New System.Drawing.Point(110, 16)
        Me.lblSIM.Name = "lblSIM"
        Me.lblSIM.Size = New System.Drawing.Size(98, 18)
        Me.lblSIM.TabIndex = 133
        Me.lblSIM.Text = "Unknow"
        Me.lblSIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(34, 18)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(68, 13)
        Me.Label62.TabIndex = 132
        Me.Label62.Text = "SIM Status : "
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(178, 62)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(15, 13)
        Me.Label55.TabIndex = 131
        Me.Label55.Text = "%"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(14, 62)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(88, 13)
        Me.Label53.TabIndex = 130
        Me.Label53.Text = "Signal Strength : "
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNetworkMode
        '
        Me.lblNetworkMode.BackColor = System.Drawing.SystemColors.Control
        Me.lblNetworkMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNetworkMode.Location = New System.Drawing.Point(110, 126)
        Me.lblNetworkMode.Name = "lblNetworkMode"
        Me.lblNetworkMode.Size = New System.Drawing.Size(231, 18)
        Me.lblNetworkMode.TabIndex = 129
        Me.lblNetworkMode.Text = "Unknow"
        Me.lblNetworkMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.ForeColor = System.Drawing.Color.Black
        Me.Label56.Location = New System.Drawing.Point(42, 131)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(60, 13)
        Me.Label56.TabIndex = 128
        Me.Label56.Text = "Net Mode: "
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOperator
        '
        Me.lblOperator.BackColor = System.Drawing.SystemColors.Control
        Me.lblOperator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOperator.Location = New System.Drawing.Point(110, 104)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(98, 18)
        Me.lblOperator.TabIndex = 127
        Me.lblOperator.Text = "Unknow"
        Me.lblOperator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(25, 108)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 13)
        Me.Label54.TabIndex = 126
        Me.Label54.Text = "Net Operator : "
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegStatus
        '
        Me.lblRegStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblRegStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRegStatus.Location = New System.Drawing.Point(110, 38)
        Me.lblRegStatus.Name = "lblRegStatus"
        Me.lblRegStatus.Size = New System.Drawing.Size(231, 18)
        Me.lblRegStatus.TabIndex = 125
        Me.lblRegStatus.Text = "Unknow"
        Me.lblRegStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(14, 39)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(88, 13)
        Me.Label52.TabIndex = 124
        Me.Label52.Text = "Register Status : "
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLocalIP
        '
        Me.lblLocalIP.BackColor = System.Drawing.SystemColors.Control
        Me.lblLocalIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLocalIP.Location = New System.Drawing.Point(110, 82)
        Me.lblLocalIP.Name = "lblLocalIP"
        Me.lblLocalIP.Size = New System.Drawing.Size(98, 18)
        Me.lblLocalIP.TabIndex = 123
        Me.lblLocalIP.Text = "0.0.0.0"
        Me.lblLocalIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(35, 85)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(67, 13)
        Me.Label51.TabIndex = 122
        Me.Label51.Text = "IP Address : "
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSignal
        '
        Me.lblSignal.BackColor = System.Drawing.SystemColors.Control
        Me.lblSignal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSignal.ForeColor = System.Drawing.Color.Black
        Me.lblSignal.Location = New System.Drawing.Point(110, 60)
        Me.lblSignal.Name = "lblSignal"
        Me.lblSignal.Size = New System.Drawing.Size(64, 18)
        Me.lblSignal.TabIndex = 121
        Me.lblSignal.Text = "0.00"
        Me.lblSignal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnRefresh)
        Me.GroupBox6.Controls.Add(Me.txtConSt)
        Me.GroupBox6.Controls.Add(Me.Label43)
        Me.GroupBox6.Controls.Add(Me.txtRemIP)
        Me.GroupBox6.Controls.Add(Me.Label42)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 189)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(362, 106)
        Me.GroupBox6.TabIndex = 119
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Status"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(146, 73)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 88
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtConSt
        '
        Me.txtConSt.Location = New System.Drawing.Point(121, 45)
        Me.txtConSt.MaxLength = 32
        Me.txtConSt.Name = "txtConSt"
        Me.txtConSt.ReadOnly = True
        Me.txtConSt.Size = New System.Drawing.Size(163, 20)
        Me.txtConSt.TabIndex = 87
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(38, 48)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 13)
        Me.Label43.TabIndex = 86
        Me.Label43.Text = "Connection : "
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRemIP
        '
        Me.txtRemIP.Location = New System.Drawing.Point(121, 19)
        Me.txtRemIP.MaxLength = 32
        Me.txtRemIP.Name = "txtRemIP"
        Me.txtRemIP.ReadOnly = True
        Me.txtRemIP.Size = New System.Drawing.Size(163, 20)
        Me.txtRemIP.TabIndex = 85
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(42, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(66, 13)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "Remote IP : "
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDevice
        '
        Me.txtDevice.Location = New System.Drawing.Point(297, 16)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(74, 20)
        Me.txtDevice.TabIndex = 118
        Me.txtDevice.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(36, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(81, 13)
        Me.Label30.TabIndex = 117
        Me.Label30.Text = "Device Name : "
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSockType
        '
        Me.txtSockType.Location = New System.Drawing.Point(130, 42)
        Me.txtSockType.MaxLength = 32
        Me.txtSockType.Name = "txtSockType"
        Me.txtSockType.ReadOnly = True
        Me.txtSockType.Size = New System.Drawing.Size(163, 20)
        Me.txtSockType.TabIndex = 87
        Me.txtSockType.Text = "TCP Client Mode"
        '
        'cbxSocket
        '
        Me.cbxSocket.FormattingEnabled = True
        Me.cbxSocket.Items.AddRange(New Object() {"UDP Mode", "TCP Client Mode ", "TCP Server Mode"})
        Me.cbxSocket.Location = New System.Drawing.Point(130, 42)
        Me.cbxSocket.Name = "cbxSocket"
        Me.cbxSocket.Size = New System.Drawing.Size(121, 21)
        Me.cbxSocket.TabIndex = 85
        Me.cbxSocket.Visible = False
        '
        'txtDevice1
        '
        Me.txtDevice1.Location = New System.Drawing.Point(130, 16)
        Me.txtDevice1.MaxLength = 32
        Me.txtDevice1.Name = "txtDevice1"
        Me.txtDevice1.Size = New System.Drawing.Size(163, 20)
        Me.txtDevice1.TabIndex = 116
        '
        'lbDevice
        '
        Me.lbDevice.AutoSize = True
        Me.lbDevice.ForeColor = System.Drawing.Color.Black
        Me.lbDevice.Location = New System.Drawing.Point(299, 49)
        Me.lbDevice.Name = "lbDevice"
        Me.lbDevice.Size = New System.Drawing.Size(72, 13)
        Me.lbDevice.TabIndex = 113
        Me.lbDevice.Text = "Device Name"
        Me.lbDevice.Visible = False
        '
        'grpClient
        '
        Me.grpClient.Controls.Add(Me.Label48)
        Me.grpClient.Controls.Add(Me.nudIdle)
        Me.grpClient.Controls.Add(Me.Label45)
        Me.grpClient.Controls.Add(Me.nudLocPort)
        Me.grpClient.Controls.Add(Me.lbLocPort)
        Me.grpClient.Controls.Add(Me.lbRemPort)
        Me.grpClient.Controls.Add(Me.lbHost)
        Me.grpClient.Controls.Add(Me.txtHostName1)
        Me.grpClient.Controls.Add(Me.nudRemPort)
        Me.grpClient.Location = New System.Drawing.Point(8, 71)
        Me.grpClient.Name = "grpClient"
        Me.grpClient.Size = New System.Drawing.Size(363, 112)
        Me.grpClient.TabIndex = 114
        Me.grpClient.TabStop = False
        Me.grpClient.Text = "Connection"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(194, 82)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(39, 13)
        Me.Label48.TabIndex = 89
        Me.Label48.Text = "Minute"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudIdle
        '
        Me.nudIdle.Location = New System.Drawing.Point(122, 78)
        Me.nudIdle.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudIdle.Name = "nudIdle"
        Me.nudIdle.Size = New System.Drawing.Size(66, 20)
        Me.nudIdle.TabIndex = 88
        Me.nudIdle.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(25, 81)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(85, 13)
        Me.Label45.TabIndex = 87
        Me.Label45.Text = "Data Idle Time : "
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLocPort
        '
        Me.nudLocPort.Location = New System.Drawing.Point(289, 46)
        Me.nudLocPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudLocPort.Name = "nudLocPort"
        Me.nudLocPort.Size = New System.Drawing.Size(66, 20)
        Me.nudLocPort.TabIndex = 86
        Me.nudLocPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbLocPort
        '
        Me.lbLocPort.AutoSize = True
        Me.lbLocPort.ForeColor = System.Drawing.Color.Black
        Me.lbLocPort.Location = New System.Drawing.Point(221, 49)
        Me.lbLocPort.Name = "lbLocPort"
        Me.lbLocPort.Size = New System.Drawing.Size(55, 13)
        Me.lbLocPort.TabIndex = 85
        Me.lbLocPort.Text = "Local Port"
        Me.lbLocPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbRemPort
        '
        Me.lbRemPort.AutoSize = True
        Me.lbRemPort.ForeColor = System.Drawing.Color.Black
        Me.lbRemPort.Location = New System.Drawing.Point(35, 53)
        Me.lbRemPort.Name = "lbRemPort"
        Me.lbRemPort.Size = New System.Drawing.Size(75, 13)
        Me.lbRemPort.TabIndex = 82
        Me.lbRemPort.Text = "Remote Port : "
        Me.lbRemPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbHost
        '
        Me.lbHost.AutoSize = True
        Me.lbHost.ForeColor = System.Drawing.Color.Black
        Me.lbHost.Location = New System.Drawing.Point(23, 24)
        Me.lbHost.Name = "lbHost"
        Me.lbHost.Size = New System.Drawing.Size(87, 13)
        Me.lbHost.TabIndex = 80
        Me.lbHost.Text = "IP / HostName : "
        Me.lbHost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHostName1
        '
        Me.txtHostName1.Location = New System.Drawing.Point(122, 20)
        Me.txtHostName1.MaxLength = 32
        Me.txtHostName1.Name = "txtHostName1"
        Me.txtHostName1.Size = New System.Drawing.Size(163, 20)
        Me.txtHostName1.TabIndex = 84
        '
        'nudRemPort
        '
        Me.nudRemPort.Location = New System.Drawing.Point(122, 49)
        Me.nudRemPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudRemPort.Name = "nudRemPort"
        Me.nudRemPort.Size = New System.Drawing.Size(66, 20)
        Me.nudRemPort.TabIndex = 83
        Me.nudRemPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbSockType
        '
        Me.lbSockType.AutoSize = True
        Me.lbSockType.ForeColor = System.Drawing.Color.Black
        Me.lbSockType.Location = New System.Drawing.Point(40, 45)
        Me.lbSockType.Name = "lbSockType"
        Me.lbSockType.Size = New System.Drawing.Size(77, 13)
        Me.lbSockType.TabIndex = 80
        Me.lbSockType.Text = "Socket Type : "
        Me.lbSockType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbMonitor
        '
        Me.tbMonitor.Controls.Add(Me.txtSerial)
        Me.tbMonitor.Controls.Add(Me.Label34)
        Me.tbMonitor.Controls.Add(Me.txtVersion)
        Me.tbMonitor.Controls.Add(Me.Label33)
        Me.tbMonitor.Controls.Add(Me.grpLog)
        Me.tbMonitor.Location = New System.Drawing.Point(4, 22)
        Me.tbMonitor.Name = "tbMonitor"
        Me.tbMonitor.Size = New System.Drawing.Size(381, 469)
        Me.tbMonitor.TabIndex = 3
        Me.tbMonitor.Text = "Monitor"
        Me.tbMonitor.UseVisualStyleBackColor = True
        '
        'txtSerial
        '
        Me.txtSerial.Location = New System.Drawing.Point(95, 52)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.ReadOnly = True
        Me.txtSerial.Size = New System.Drawing.Size(100, 20)
        Me.txtSerial.TabIndex = 12
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(14, 55)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(73, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Serial Number"
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(95, 17)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(100, 20)
        Me.txtVersion.TabIndex = 10
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(45, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(42, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Version"
        '
        'grpLog
        '
        Me.grpLog.Controls.Add(Me.txtStat)
        Me.grpLog.Controls.Add(Me.btnClrLog)
        Me.grpLog.Controls.Add(Me.btnRdLog)
        Me.grpLog.Location = New System.Drawing.Point(8, 121)
        Me.grpLog.Name = "grpLog"
        Me.grpLog.Size = New System.Drawing.Size(358, 315)
        Me.grpLog.TabIndex = 8
        Me.grpLog.TabStop = False
        Me.grpLog.Text = "Log State"
        '
        'txtStat
        '
        Me.txtStat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStat.Location = New System.Drawing.Point(6, 68)
        Me.txtStat.Multiline = True
        Me.txtStat.Name = "txtStat"
        Me.txtStat.ReadOnly = True
        Me.txtStat.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStat.Size = New System.Drawing.Size(346, 241)
        Me.txtStat.TabIndex = 6
        Me.txtStat.TabStop = False
        '
        'btnClrLog
        '
        Me.btnClrLog.Location = New System.Drawing.Point(287, 30)
        Me.btnClrLog.Name = "btnClrLog"
        Me.btnClrLog.Size = New System.Drawing.Size(65, 23)
        Me.btnClrLog.TabIndex = 7
        Me.btnClrLog.Text = "Clear All"
        Me.btnClrLog.UseVisualStyleBackColor = True
        '
        'btnRdLog
        '
        Me.btnRdLog.Location = New System.Drawing.Point(216, 30)
        Me.btnRdLog.Name = "btnRdLog"
        Me.btnRdLog.Size = New System.Drawing.Size(65, 23)
        Me.btnRdLog.TabIndex = 0
        Me.btnRdLog.Text = "Load"
        Me.btnRdLog.UseVisualStyleBackColor = True
        '
        'CalibrateTab
        '
        Me.CalibrateTab.Controls.Add(Me.btnWrSerial)
        Me.CalibrateTab.Controls.Add(Me.btnWrMacAddr)
        Me.CalibrateTab.Controls.Add(Me.txtWrSerial)
        Me.CalibrateTab.Controls.Add(Me.txtWrMacAddr)
        Me.CalibrateTab.Controls.Add(Me.Label32)
        Me.CalibrateTab.Controls.Add(Me.Label31)
        Me.CalibrateTab.Location = New System.Drawing.Point(4, 22)
        Me.CalibrateTab.Name = "CalibrateTab"
        Me.CalibrateTab.Size = New System.Drawing.Size(381, 469)
        Me.CalibrateTab.TabIndex = 4
        Me.CalibrateTab.Text = "Calibrate"
        Me.CalibrateTab.UseVisualStyleBackColor = True
        '
        'btnWrSerial
        '
        Me.btnWrSerial.Location = New System.Drawing.Point(257, 62)
        Me.btnWrSerial.Name = "btnWrSerial"
        Me.btnWrSerial.Size = New System.Drawing.Size(75, 23)
        Me.btnWrSerial.TabIndex = 5
        Me.btnWrSerial.Text = "Write"
        Me.btnWrSerial.UseVisualStyleBackColor = True
        '
        'btnWrMacAddr
        '
        Me.btnWrMacAddr.Location = New System.Drawing.Point(257, 32)
        Me.btnWrMacAddr.Name = "btnWrMacAddr"
        Me.btnWrMacAddr.Size = New System.Drawing.Size(75, 23)
        Me.btnWrMacAddr.TabIndex = 4
        Me.btnWrMacAddr.Text = "Write"
        Me.btnWrMacAddr.UseVisualStyleBackColor = True
        '
        'txtWrSerial
        '
        Me.txtWrSerial.Location = New System.Drawing.Point(116, 64)
        Me.txtWrSerial.Name = "txtWrSerial"
        Me.txtWrSerial.Size = New System.Drawing.Size(112, 20)
        Me.txtWrSerial.TabIndex = 3
        '
        'txtWrMacAddr
        '
        Me.txtWrMacAddr.Location = New System.Drawing.Point(116, 32)
        Me.txtWrMacAddr.Name = "txtWrMacAddr"
        Me.txtWrMacAddr.Size = New System.Drawing.Size(112, 20)
        Me.txtWrMacAddr.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(27, 67)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(73, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Serial Number"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(27, 32)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(69, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Mac Address"
        '
        'tpDiag
        '
        Me.tpDiag.Controls.Add(Me.chkAdvanced)
        Me.tpDiag.Controls.Add(Me.grpModemCmd)
        Me.tpDiag.Location = New System.Drawing.Point(4, 22)
        Me.tpDiag.Name = "tpDiag"
        Me.tpDiag.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDiag.Size = New System.Drawing.Size(381, 469)
        Me.tpDiag.TabIndex = 6
        Me.tpDiag.Text = "Diagnostic"
        Me.tpDiag.UseVisualStyleBackColor = True
        '
        'chkAdvanced
        '
        Me.chkAdvanced.AutoSize = True
        Me.chkAdvanced.Location = New System.Drawing.Point(13, 12)
        Me.chkAdvanced.Name = "chkAdvanced"
        Me.chkAdvanced.Size = New System.Drawing.Size(105, 17)
        Me.chkAdvanced.TabIndex = 2
        Me.chkAdvanced.Text = "Advanced Mode"
        Me.chkAdvanced.UseVisualStyleBackColor = True
        '
        'grpModemCmd
        '
        Me.grpModemCmd.Controls.Add(Me.btnClear)
        Me.grpModemCmd.Controls.Add(Me.chkCR)
        Me.grpModemCmd.Controls.Add(Me.Label60)
        Me.grpModemCmd.Controls.Add(Me.Label57)
        Me.grpModemCmd.Controls.Add(Me.btnSend)
        Me.grpModemCmd.Controls.Add(Me.txtResp)
        Me.grpModemCmd.Controls.Add(Me.txtCmd)
        Me.grpModemCmd.Enabled = False
        Me.grpModemCmd.Location = New System.Drawing.Point(11, 34)
        Me.grpModemCmd.Name = "grpModemCmd"
        Me.grpModemCmd.Size = New System.Drawing.Size(358, 419)
        Me.grpModemCmd.TabIndex = 0
        Me.grpModemCmd.TabStop = False
        Me.grpModemCmd.Text = "Modem Command"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(10, 391)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(66, 22)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'chkCR
        '
        Me.chkCR.AutoSize = True
        Me.chkCR.Checked = True
        Me.chkCR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCR.Location = New System.Drawing.Point(10, 66)
        Me.chkCR.Name = "chkCR"
        Me.chkCR.Size = New System.Drawing.Size(165, 17)
        Me.chkCR.TabIndex = 5
        Me.chkCR.Text = "Append Command with <CR>"
        Me.chkCR.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(10, 91)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(64, 13)
        Me.Label60.TabIndex = 4
        Me.Label60.Text = "Response : "
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(10, 23)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(63, 13)
        Me.Label57.TabIndex = 3
        Me.Label57.Text = "Command : "
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(281, 39)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(66, 22)
        Me.btnSend.TabIndex = 2
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'txtResp
        '
        Me.txtResp.BackColor = System.Drawing.SystemColors.Control
        Me.txtResp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResp.Location = New System.Drawing.Point(10, 108)
        Me.txtResp.Multiline = True
        Me.txtResp.Name = "txtResp"
        Me.txtResp.ReadOnly = True
        Me.txtResp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResp.Size = New System.Drawing.Size(337, 276)
        Me.txtResp.TabIndex = 1
        Me.txtResp.TabStop = False
        '
        'txtCmd
        '
        Me.txtCmd.AcceptsReturn = True
        Me.txtCmd.BackColor = System.Drawing.Color.White
        Me.txtCmd.Location = New System.Drawing.Point(10, 40)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(263, 20)
        Me.txtCmd.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnMainFile, Me.ToolToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(389, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnMainFile
        '
        Me.mnMainFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRead, Me.mnWrite, Me.mnReboot, Me.ToolStripSeparator2, Me.mnImport, Me.mnExport})
        Me.mnMainFile.Name = "mnMainFile"
        Me.mnMainFile.Size = New System.Drawing.Size(37, 20)
        Me.mnMainFile.Text = "File"
        '
        'mnRead
        '
        Me.mnRead.Image = My.Resources.Resources.address_book
        Me.mnRead.Name = "mnRead"
        Me.mnRead.Size = New System.Drawing.Size(112, 22)
        Me.mnRead.Text = "Read"
        '
        'mnWrite
        '
        Me.mnWrite.Image = My.Resources.Resources.pen_blue_01
        Me.mnWrite.Name = "mnWrite"
        Me.mnWrite.Size = New System.Drawing.Size(112, 22)
        Me.mnWrite.Text = "Write"
        '
        'mnReboot
        '
        Me.mnReboot.Image = My.Resources.Resources.refresh
        Me.mnReboot.Name = "mnReboot"
        Me.mnReboot.Size = New System.Drawing.Size(112, 22)
        Me.mnReboot.Text = "Reboot"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(109, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'mnImport
        '
        Me.mnImport.Name = "mnImport"
        Me.mnImport.Size = New System.Drawing.Size(112, 22)
        Me.mnImport.Text = "Import"
        Me.mnImport.Visible = False
        '
        'mnExport
        '
        Me.mnExport.Name = "mnExport"
        Me.mnExport.Size = New System.Drawing.Size(112, 22)
        Me.mnExport.Text = "Export"
        Me.mnExport.Visible = False
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRTC, Me.mnModem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ToolToolStripMenuItem.Text = "Tools"
        '
        'mnRTC
        '
        Me.mnRTC.Image = My.Resources.Resources.clock
        Me.mnRTC.Name = "mnRTC"
        Me.mnRTC.Size = New System.Drawing.Size(116, 22)
        Me.mnRTC.Text = "RTC"
        Me.mnRTC.Visible = False
        '
        'mnModem
        '
        Me.mnModem.Image = My.Resources.Resources.wireless_modem_icon
        Me.mnModem.Name = "mnModem"
        Me.mnModem.Size = New System.Drawing.Size(116, 22)
        Me.mnModem.Text = "Modem"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHelp, Me.mnAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnHelp
        '
        Me.mnHelp.Image = My.Resources.Resources.help_blue
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Size = New System.Drawing.Size(180, 22)
        Me.mnHelp.Text = "View Help"
        '
        'mnAbout
        '
        Me.mnAbout.Image = My.Resources.Resources.get_info
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Size = New System.Drawing.Size(180, 22)
        Me.mnAbout.Text = "About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnRead, Me.tsBtnWrite, Me.tsBtnReboot, Me.ToolStripSeparator1, Me.tsBtnRTC})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(389, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsBtnRead
        '
        Me.tsBtnRead.Image = My.Resources.Resources.address_book
        Me.tsBtnRead.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRead.Name = "tsBtnRead"
        Me.tsBtnRead.Size = New System.Drawing.Size(53, 22)
        Me.tsBtnRead.Text = "Read"
        '
        'tsBtnWrite
        '
        Me.tsBtnWrite.Image = My.Resources.Resources.pen_blue_01
        Me.tsBtnWrite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnWrite.Name = "tsBtnWrite"
        Me.tsBtnWrite.Size = New System.Drawing.Size(55, 22)
        Me.tsBtnWrite.Text = "Write"
        '
        'tsBtnReboot
        '
        Me.tsBtnReboot.Image = My.Resources.Resources.refresh
        Me.tsBtnReboot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnReboot.Name = "tsBtnReboot"
        Me.tsBtnReboot.Size = New System.Drawing.Size(65, 22)
        Me.tsBtnReboot.Text = "Reboot"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnRTC
        '
        Me.tsBtnRTC.Image = My.Resources.Resources.clock
        Me.tsBtnRTC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRTC.Name = "tsBtnRTC"
        Me.tsBtnRTC.Size = New System.Drawing.Size(47, 22)
        Me.tsBtnRTC.Text = "RTC"
        Me.tsBtnRTC.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 553)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(389, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsStatus
        '
        Me.tsStatus.Name = "tsStatus"
        Me.tsStatus.Size = New System.Drawing.Size(32, 17)
        Me.tsStatus.Text = "xxxxx"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(232, 553)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(138, 23)
        Me.ProgressBar.TabIndex = 4
        Me.ProgressBar.Visible = False
        '
        'tmrStatus
        '
        Me.tmrStatus.Interval = 3000
        '
        'BscSystemInfo
        '
        Me.BscSystemInfo.DataSource = GetType(GARVEFEN.RC34.bcSystemInfo)
        '
        'BscLocalInfo
        '
        Me.BscLocalInfo.DataSource = GetType(GARVEFEN.RC34.bcLocalInfo)
        '
        'BscRemoteInfo
        '
        Me.BscRemoteInfo.DataSource = GetType(GARVEFEN.RC34.bcRemoteInfo)
        '
        'BscNetworkInfo
        '
        Me.BscNetworkInfo.DataSource = GetType(GARVEFEN.RC34.bcNetworkInfo)
        '
        'BscSerialInfo
        '
        Me.BscSerialInfo.DataSource = GetType(GARVEFEN.RC34.bcSerialInfo)
        '
        'BscModemInfo
        '
        Me.BscModemInfo.DataSource = GetType(GARVEFEN.RC34.bcModemInfo)
        '
        'BscScriptInfo
        '
        Me.BscScriptInfo.DataSource = GetType(GARVEFEN.RC34.bcScriptInfo)
        '
        'BscGroupInfo
        '
        Me.BscGroupInfo.DataSource = GetType(GARVEFEN.RC34.bcGroupInfo)
        '
        'BscDatabaseInfo
        '
        Me.BscDatabaseInfo.DataSource = GetType(GARVEFEN.RC34.bcDatabaseInfo)
        '
        'BscDataportInfo
        '
        Me.BscDataportInfo.DataSource = GetType(GARVEFEN.RC34.bcDataportInfo)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 575)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RC34 Utility"
        Me.tabMain.ResumeLayout(False)
        Me.tbLan.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpFixDns.ResumeLayout(False)
        Me.grpFixDns.PerformLayout()
        Me.grpFixIp.ResumeLayout(False)
        Me.grpFixIp.PerformLayout()
        Me.grpMonLan.ResumeLayout(False)
        Me.grpMonLan.PerformLayout()
        Me.tbSerial.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gpbDlm.ResumeLayout(False)
        Me.gpbDlm.PerformLayout()
        CType(Me.nudDlmHex2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDlmHex1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudForc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPakLen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tbNetwork.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.nudCtrlPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbData.ResumeLayout(False)
        Me.tbData.PerformLayout()
        Me.grpOther.ResumeLayout(False)
        Me.grpOther.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.grpClient.ResumeLayout(False)
        Me.grpClient.PerformLayout()
        CType(Me.nudIdle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLocPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRemPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMonitor.ResumeLayout(False)
        Me.tbMonitor.PerformLayout()
        Me.grpLog.ResumeLayout(False)
        Me.grpLog.PerformLayout()
        Me.CalibrateTab.ResumeLayout(False)
        Me.CalibrateTab.PerformLayout()
        Me.tpDiag.ResumeLayout(False)
        Me.tpDiag.PerformLayout()
        Me.grpModemCmd.ResumeLayout(False)
        Me.grpModemCmd.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscLocalInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRemoteInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscSerialInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscModemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscScriptInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscGroupInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscDatabaseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscDataportInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
