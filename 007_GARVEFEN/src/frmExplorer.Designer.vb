<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExplorer
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-120401")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-120402")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1200", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-130201")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-130202")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1300", New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("COM10", New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode6})
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-12501")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-12502")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1200", New System.Windows.Forms.TreeNode() {TreeNode8, TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("COM11", New System.Windows.Forms.TreeNode() {TreeNode10})
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-140101")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-140102")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SERIAL-140103")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1400", New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode13, TreeNode14})
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("LAN", New System.Windows.Forms.TreeNode() {TreeNode15})
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Filename1")
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1200", New System.Windows.Forms.TreeNode() {TreeNode17})
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Filename2")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MODEL-1300", New System.Windows.Forms.TreeNode() {TreeNode19})
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Files", New System.Windows.Forms.TreeNode() {TreeNode18, TreeNode20})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExplorer))
        Me.mnu = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuNewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerialPort = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuSerialOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuSerialClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tvw = New System.Windows.Forms.TreeView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.mnuHwConfig = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smuModuleSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuModuleCloseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuModuleShowForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleLoadFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleSetDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuModuleConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleDisconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.smuModuleReadConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleWriteConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuModuleReboot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerialNode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smuSerialNodeScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuSerialNodeClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUSBNode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smuUSBNodeRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLANNode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smuLandNodeSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smuFileNodeNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.smuFileNodeOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnUSB = New System.Windows.Forms.Button()
        Me.btnSerial = New System.Windows.Forms.Button()
        Me.btnLAN = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmUSB = New System.Windows.Forms.Timer(Me.components)
        Me.pgbar = New System.Windows.Forms.ProgressBar()
        Me.tmLan = New System.Windows.Forms.Timer(Me.components)
        Me.tmrChkUsb = New System.Windows.Forms.Timer(Me.components)
        Me.mnu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.mnuHwConfig.SuspendLayout()
        Me.mnuSerialNode.SuspendLayout()
        Me.mnuUSBNode.SuspendLayout()
        Me.mnuLANNode.SuspendLayout()
        Me.mnuFileNode.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu
        '
        Me.mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuSerialPort, Me.mnuHelp})
        Me.mnu.Location = New System.Drawing.Point(0, 0)
        Me.mnu.Name = "mnu"
        Me.mnu.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnu.Size = New System.Drawing.Size(413, 24)
        Me.mnu.TabIndex = 0
        Me.mnu.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuNewFile, Me.ToolStripSeparator2, Me.smuOpenFile, Me.smuSaveFile, Me.smuSaveAs, Me.ToolStripSeparator1, Me.smuExit})
        Me.mnuFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(40, 20)
        Me.mnuFile.Text = "File"
        '
        'smuNewFile
        '
        Me.smuNewFile.Name = "smuNewFile"
        Me.smuNewFile.Size = New System.Drawing.Size(165, 22)
        Me.smuNewFile.Text = "New Config File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(162, 6)
        '
        'smuOpenFile
        '
        Me.smuOpenFile.Name = "smuOpenFile"
        Me.smuOpenFile.Size = New System.Drawing.Size(165, 22)
        Me.smuOpenFile.Text = "Open"
        '
        'smuSaveFile
        '
        Me.smuSaveFile.Name = "smuSaveFile"
        Me.smuSaveFile.Size = New System.Drawing.Size(165, 22)
        Me.smuSaveFile.Text = "Save"
        '
        'smuSaveAs
        '
        Me.smuSaveAs.Name = "smuSaveAs"
        Me.smuSaveAs.Size = New System.Drawing.Size(165, 22)
        Me.smuSaveAs.Text = "Save as"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(162, 6)
        '
        'smuExit
        '
        Me.smuExit.Name = "smuExit"
        Me.smuExit.Size = New System.Drawing.Size(165, 22)
        Me.smuExit.Text = "Exit"
        '
        'mnuSerialPort
        '
        Me.mnuSerialPort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuSerialOpen, Me.smuSerialClose})
        Me.mnuSerialPort.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSerialPort.Name = "mnuSerialPort"
        Me.mnuSerialPort.Size = New System.Drawing.Size(80, 20)
        Me.mnuSerialPort.Text = "Serial Port"
        '
        'smuSerialOpen
        '
        Me.smuSerialOpen.Name = "smuSerialOpen"
        Me.smuSerialOpen.Size = New System.Drawing.Size(165, 22)
        Me.smuSerialOpen.Text = "Open COM port"
        '
        'smuSerialClose
        '
        Me.smuSerialClose.Name = "smuSerialClose"
        Me.smuSerialClose.Size = New System.Drawing.Size(165, 22)
        Me.smuSerialClose.Text = "Close COM port"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuAbout})
        Me.mnuHelp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(45, 20)
        Me.mnuHelp.Text = "Help"
        '
        'smuAbout
        '
        Me.smuAbout.Name = "smuAbout"
        Me.smuAbout.Size = New System.Drawing.Size(109, 22)
        Me.smuAbout.Text = "About"
        '
        'tvw
        '
        Me.tvw.Location = New System.Drawing.Point(0, 121)
        Me.tvw.Margin = New System.Windows.Forms.Padding(4)
        Me.tvw.Name = "tvw"
        TreeNode1.Name = "Node2"
        TreeNode1.Text = "SERIAL-120401"
        TreeNode2.Name = "Node3"
        TreeNode2.Text = "SERIAL-120402"
        TreeNode3.Name = "Node1"
        TreeNode3.Text = "MODEL-1200"
        TreeNode4.Name = "Node5"
        TreeNode4.Text = "SERIAL-130201"
        TreeNode5.Name = "Node6"
        TreeNode5.Text = "SERIAL-130202"
        TreeNode6.Name = "Node4"
        TreeNode6.Text = "MODEL-1300"
        TreeNode7.Name = "Node0"
        TreeNode7.Text = "COM10"
        TreeNode8.Name = "Node2"
        TreeNode8.Text = "SERIAL-12501"
        TreeNode9.Name = "Node3"
        TreeNode9.Text = "SERIAL-12502"
        TreeNode10.Name = "Node1"
        TreeNode10.Text = "MODEL-1200"
        TreeNode11.Name = "Node0"
        TreeNode11.Text = "COM11"
        TreeNode12.Name = "Node10"
        TreeNode12.Text = "SERIAL-140101"
        TreeNode13.Name = "Node11"
        TreeNode13.Text = "SERIAL-140102"
        TreeNode14.Name = "Node12"
        TreeNode14.Text = "SERIAL-140103"
        TreeNode15.Name = "Node8"
        TreeNode15.Text = "MODEL-1400"
        TreeNode16.Name = "Node7"
        TreeNode16.Text = "LAN"
        TreeNode17.Name = "Node7"
        TreeNode17.Text = "Filename1"
        TreeNode18.Name = "Node5"
        TreeNode18.Text = "MODEL-1200"
        TreeNode19.Name = "Node9"
        TreeNode19.Text = "Filename2"
        TreeNode20.Name = "Node6"
        TreeNode20.Text = "MODEL-1300"
        TreeNode21.Name = "Node4"
        TreeNode21.Text = "Files"
        Me.tvw.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode11, TreeNode16, TreeNode21})
        Me.tvw.Size = New System.Drawing.Size(412, 185)
        Me.tvw.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 307)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(413, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsStatus
        '
        Me.tsStatus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsStatus.Name = "tsStatus"
        Me.tsStatus.Size = New System.Drawing.Size(133, 17)
        Me.tsStatus.Text = "ToolStripStatusLabel1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Config file|*.rgd|All files|*.*"
        Me.OpenFileDialog1.Title = "Open config file"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Config file|*.rgd|All files|*.*"
        Me.SaveFileDialog1.Title = "Save config file"
        '
        'mnuHwConfig
        '
        Me.mnuHwConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuModuleSave, Me.smuModuleSaveAs, Me.ToolStripSeparator6, Me.smuModuleCloseFile, Me.ToolStripSeparator5, Me.smuModuleShowForm, Me.smuModuleLoadFile, Me.smuModuleSetDefault, Me.ToolStripSeparator3, Me.smuModuleConnect, Me.smuModuleDisconnect, Me.ToolStripSeparator4, Me.smuModuleReadConfig, Me.smuModuleWriteConfig, Me.smuModuleReboot})
        Me.mnuHwConfig.Name = "ContextMenuStrip1"
        Me.mnuHwConfig.Size = New System.Drawing.Size(212, 270)
        '
        'smuModuleSave
        '
        Me.smuModuleSave.Name = "smuModuleSave"
        Me.smuModuleSave.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleSave.Text = "Save"
        '
        'smuModuleSaveAs
        '
        Me.smuModuleSaveAs.Name = "smuModuleSaveAs"
        Me.smuModuleSaveAs.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleSaveAs.Text = "Save as"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(208, 6)
        '
        'smuModuleCloseFile
        '
        Me.smuModuleCloseFile.Name = "smuModuleCloseFile"
        Me.smuModuleCloseFile.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleCloseFile.Text = "Close"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(208, 6)
        '
        'smuModuleShowForm
        '
        Me.smuModuleShowForm.Name = "smuModuleShowForm"
        Me.smuModuleShowForm.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleShowForm.Text = "Show Settings Form"
        '
        'smuModuleLoadFile
        '
        Me.smuModuleLoadFile.Name = "smuModuleLoadFile"
        Me.smuModuleLoadFile.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleLoadFile.Text = "Load data from config file"
        '
        'smuModuleSetDefault
        '
        Me.smuModuleSetDefault.Name = "smuModuleSetDefault"
        Me.smuModuleSetDefault.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleSetDefault.Text = "Set config to default"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(208, 6)
        '
        'smuModuleConnect
        '
        Me.smuModuleConnect.Name = "smuModuleConnect"
        Me.smuModuleConnect.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleConnect.Text = "Connect"
        '
        'smuModuleDisconnect
        '
        Me.smuModuleDisconnect.Name = "smuModuleDisconnect"
        Me.smuModuleDisconnect.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleDisconnect.Text = "Disconnect"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(208, 6)
        '
        'smuModuleReadConfig
        '
        Me.smuModuleReadConfig.Name = "smuModuleReadConfig"
        Me.smuModuleReadConfig.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleReadConfig.Text = "Read Config"
        '
        'smuModuleWriteConfig
        '
        Me.smuModuleWriteConfig.Name = "smuModuleWriteConfig"
        Me.smuModuleWriteConfig.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleWriteConfig.Text = "Write Config"
        '
        'smuModuleReboot
        '
        Me.smuModuleReboot.Name = "smuModuleReboot"
        Me.smuModuleReboot.Size = New System.Drawing.Size(211, 22)
        Me.smuModuleReboot.Text = "Reboot"
        '
        'mnuSerialNode
        '
        Me.mnuSerialNode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuSerialNodeScan, Me.smuSerialNodeClose})
        Me.mnuSerialNode.Name = "mnuSerialNode"
        Me.mnuSerialNode.Size = New System.Drawing.Size(174, 48)
        '
        'smuSerialNodeScan
        '
        Me.smuSerialNodeScan.Name = "smuSerialNodeScan"
        Me.smuSerialNodeScan.Size = New System.Drawing.Size(173, 22)
        Me.smuSerialNodeScan.Text = "Scan new modules"
        '
        'smuSerialNodeClose
        '
        Me.smuSerialNodeClose.Name = "smuSerialNodeClose"
        Me.smuSerialNodeClose.Size = New System.Drawing.Size(173, 22)
        Me.smuSerialNodeClose.Text = "Close port"
        '
        'mnuUSBNode
        '
        Me.mnuUSBNode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuUSBNodeRefresh})
        Me.mnuUSBNode.Name = "mnuUSBNode"
        Me.mnuUSBNode.Size = New System.Drawing.Size(159, 26)
        '
        'smuUSBNodeRefresh
        '
        Me.smuUSBNodeRefresh.Name = "smuUSBNodeRefresh"
        Me.smuUSBNodeRefresh.Size = New System.Drawing.Size(158, 22)
        Me.smuUSBNodeRefresh.Text = "Search Modules"
        '
        'mnuLANNode
        '
        Me.mnuLANNode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuLandNodeSearch})
        Me.mnuLANNode.Name = "mnuLANNode"
        Me.mnuLANNode.Size = New System.Drawing.Size(159, 26)
        '
        'smuLandNodeSearch
        '
        Me.smuLandNodeSearch.Name = "smuLandNodeSearch"
        Me.smuLandNodeSearch.Size = New System.Drawing.Size(158, 22)
        Me.smuLandNodeSearch.Text = "Search modules"
        '
        'mnuFileNode
        '
        Me.mnuFileNode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smuFileNodeNew, Me.smuFileNodeOpen})
        Me.mnuFileNode.Name = "ContextMenuStrip1"
        Me.mnuFileNode.Size = New System.Drawing.Size(104, 48)
        '
        'smuFileNodeNew
        '
        Me.smuFileNodeNew.Name = "smuFileNodeNew"
        Me.smuFileNodeNew.Size = New System.Drawing.Size(103, 22)
        Me.smuFileNodeNew.Text = "New"
        '
        'smuFileNodeOpen
        '
        Me.smuFileNodeOpen.Name = "smuFileNodeOpen"
        Me.smuFileNodeOpen.Size = New System.Drawing.Size(103, 22)
        Me.smuFileNodeOpen.Text = "Open"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnUSB)
        Me.GroupBox1.Controls.Add(Me.btnSerial)
        Me.GroupBox1.Controls.Add(Me.btnLAN)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 33)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(413, 66)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search Modules"
        '
        'btnUSB
        '
        Me.btnUSB.Image = My.Resources.Resources.usb_connection_16x16
        Me.btnUSB.Location = New System.Drawing.Point(16, 23)
        Me.btnUSB.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUSB.Name = "btnUSB"
        Me.btnUSB.Size = New System.Drawing.Size(100, 28)
        Me.btnUSB.TabIndex = 0
        Me.btnUSB.Text = "USB"
        Me.btnUSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUSB.UseVisualStyleBackColor = True
        '
        'btnSerial
        '
        Me.btnSerial.Image = My.Resources.Resources.dir8kEri9_16x16
        Me.btnSerial.Location = New System.Drawing.Point(302, 23)
        Me.btnSerial.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSerial.Name = "btnSerial"
        Me.btnSerial.Size = New System.Drawing.Size(100, 28)
        Me.btnSerial.TabIndex = 2
        Me.btnSerial.Text = "Serial"
        Me.btnSerial.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSerial.UseVisualStyleBackColor = True
        '
        'btnLAN
        '
        Me.btnLAN.Image = My.Resources.Resources.Ethernet_icon_16x16
        Me.btnLAN.Location = New System.Drawing.Point(154, 23)
        Me.btnLAN.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLAN.Name = "btnLAN"
        Me.btnLAN.Size = New System.Drawing.Size(100, 28)
        Me.btnLAN.TabIndex = 1
        Me.btnLAN.Text = "LAN"
        Me.btnLAN.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLAN.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(12, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "List of current module"
        '
        'tmUSB
        '
        '
        'pgbar
        '
        Me.pgbar.Location = New System.Drawing.Point(261, 307)
        Me.pgbar.Name = "pgbar"
        Me.pgbar.Size = New System.Drawing.Size(131, 23)
        Me.pgbar.TabIndex = 8
        Me.pgbar.Visible = False
        '
        'tmLan
        '
        '
        'tmrChkUsb
        '
        Me.tmrChkUsb.Interval = 1000
        '
        'frmExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 329)
        Me.Controls.Add(Me.pgbar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.mnu)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tvw)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnu
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmExplorer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zaldedor Hardware Config Utility"
        Me.mnu.ResumeLayout(False)
        Me.mnu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.mnuHwConfig.ResumeLayout(False)
        Me.mnuSerialNode.ResumeLayout(False)
        Me.mnuUSBNode.ResumeLayout(False)
        Me.mnuLANNode.ResumeLayout(False)
        Me.mnuFileNode.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerialPort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tvw As System.Windows.Forms.TreeView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents smuNewFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHwConfig As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents smuModuleShowForm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleLoadFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleSetDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smuModuleConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleDisconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smuModuleReadConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleWriteConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleReboot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smuModuleSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuModuleSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smuModuleCloseFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerialNode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuUSBNode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLANNode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFileNode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents smuSaveFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuSerialNodeScan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuSerialNodeClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuUSBNodeRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuLandNodeSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuFileNodeNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuFileNodeOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuSerialOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smuSerialClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnUSB As System.Windows.Forms.Button
    Friend WithEvents btnLAN As System.Windows.Forms.Button
    Friend WithEvents btnSerial As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmUSB As System.Windows.Forms.Timer
    Friend WithEvents pgbar As System.Windows.Forms.ProgressBar
    Friend WithEvents tmLan As System.Windows.Forms.Timer
    Friend WithEvents tmrChkUsb As System.Windows.Forms.Timer

End Class
