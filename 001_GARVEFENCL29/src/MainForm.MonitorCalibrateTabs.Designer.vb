Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.GroupBox4.Controls.Add(Me.txtTableName)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.txtDeviceName)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.txtGroupKey)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.txtGroupName)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(512, 106)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Device Config"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(294, 83)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(44, 13)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "(Option)"
        '
        'txtTableName
        '
        Me.txtTableName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Table_Name", True))
        Me.txtTableName.Location = New System.Drawing.Point(93, 80)
        Me.txtTableName.MaxLength = 31
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(187, 20)
        Me.txtTableName.TabIndex = 14
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 83)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 13)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = "Table Name"
        '
        'txtDeviceName
        '
        Me.txtDeviceName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Device_Name", True))
        Me.txtDeviceName.Location = New System.Drawing.Point(92, 51)
        Me.txtDeviceName.MaxLength = 31
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.Size = New System.Drawing.Size(188, 20)
        Me.txtDeviceName.TabIndex = 12
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 54)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Device Name"
        '
        'txtGroupKey
        '
        Me.txtGroupKey.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Group_Key", True))
        Me.txtGroupKey.Location = New System.Drawing.Point(367, 22)
        Me.txtGroupKey.MaxLength = 15
        Me.txtGroupKey.Name = "txtGroupKey"
        Me.txtGroupKey.Size = New System.Drawing.Size(133, 20)
        Me.txtGroupKey.TabIndex = 10
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(295, 25)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(57, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Group Key"
        '
        'txtGroupName
        '
        Me.txtGroupName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Group_Name", True))
        Me.txtGroupName.Location = New System.Drawing.Point(93, 22)
        Me.txtGroupName.MaxLength = 31
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(187, 20)
        Me.txtGroupName.TabIndex = 8
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 25)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(67, 13)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "Group Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtPath)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.numPort)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.txtHostName)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(512, 78)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Server Config"
        '
        'txtPath
        '
        Me.txtPath.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Path", True))
        Me.txtPath.Location = New System.Drawing.Point(93, 45)
        Me.txtPath.MaxLength = 31
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(187, 20)
        Me.txtPath.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 48)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(29, 13)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "Path"
        '
        'numPort
        '
        Me.numPort.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscNetworkInfo, "Remote_Port", True))
        Me.numPort.Location = New System.Drawing.Point(367, 18)
        Me.numPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPort.Name = "numPort"
        Me.numPort.Size = New System.Drawing.Size(80, 20)
        Me.numPort.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(295, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(66, 13)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Remote Port"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 21)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 13)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Host Name"
        '
        'txtHostName
        '
        Me.txtHostName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscNetworkInfo, "Remote_Host", True))
        Me.txtHostName.Location = New System.Drawing.Point(93, 18)
        Me.txtHostName.MaxLength = 31
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(187, 20)
        Me.txtHostName.TabIndex = 0
        '
        'MonitorTab
        '
        Me.MonitorTab.Controls.Add(Me.GroupBox10)
        Me.MonitorTab.Controls.Add(Me.grpModem)
        Me.MonitorTab.Controls.Add(Me.GroupBox8)
        Me.MonitorTab.Controls.Add(Me.btnRefresh)
        Me.MonitorTab.Controls.Add(Me.GroupBox7)
        Me.MonitorTab.Controls.Add(Me.GroupBox6)
        Me.MonitorTab.Location = New System.Drawing.Point(4, 22)
        Me.MonitorTab.Name = "MonitorTab"
        Me.MonitorTab.Size = New System.Drawing.Size(527, 604)
        Me.MonitorTab.TabIndex = 4
        Me.MonitorTab.Text = "Monitor"
        Me.MonitorTab.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.btnClrLog)
        Me.GroupBox10.Controls.Add(Me.btnRdLog)
        Me.GroupBox10.Controls.Add(Me.txtLogger)
        Me.GroupBox10.Location = New System.Drawing.Point(9, 380)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(510, 216)
        Me.GroupBox10.TabIndex = 42
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Log State"
        '
        'btnClrLog
        '
        Me.btnClrLog.Location = New System.Drawing.Point(22, 48)
        Me.btnClrLog.Name = "btnClrLog"
        Me.btnClrLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClrLog.TabIndex = 4
        Me.btnClrLog.Text = "Clear"
        Me.btnClrLog.UseVisualStyleBackColor = True
        '
        'btnRdLog
        '
        Me.btnRdLog.Location = New System.Drawing.Point(21, 19)
        Me.btnRdLog.Name = "btnRdLog"
        Me.btnRdLog.Size = New System.Drawing.Size(75, 23)
        Me.btnRdLog.TabIndex = 3
        Me.btnRdLog.Text = "Load"
        Me.btnRdLog.UseVisualStyleBackColor = True
        '
        'txtLogger
        '
        Me.txtLogger.Location = New System.Drawing.Point(121, 19)
        Me.txtLogger.Multiline = True
        Me.txtLogger.Name = "txtLogger"
        Me.txtLogger.ReadOnly = True
        Me.txtLogger.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLogger.Size = New System.Drawing.Size(375, 191)
        Me.txtLogger.TabIndex = 0
        '
        'grpModem
        '
        Me.grpModem.Controls.Add(Me.btnRdSignal)
        Me.grpModem.Controls.Add(Me.txtRegist)
        Me.grpModem.Controls.Add(Me.txtSignal)
        Me.grpModem.Controls.Add(Me.Label61)
        Me.grpModem.Controls.Add(Me.Label60)
        Me.grpModem.Location = New System.Drawing.Point(9, 318)
        Me.grpModem.Name = "grpModem"
        Me.grpModem.Size = New System.Drawing.Size(510, 56)
        Me.grpModem.TabIndex = 41
        Me.grpModem.TabStop = False
        Me.grpModem.Text = "Modem"
        '
        'btnRdSignal
        '
        Me.btnRdSignal.Location = New System.Drawing.Point(405, 19)
        Me.btnRdSignal.Name = "btnRdSignal"
        Me.btnRdSignal.Size = New System.Drawing.Size(69, 23)
        Me.btnRdSignal.TabIndex = 336
        Me.btnRdSignal.Text = "Read"
        Me.btnRdSignal.UseVisualStyleBackColor = True
        '
        'txtRegist
        '
        Me.txtRegist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtRegist.Location = New System.Drawing.Point(281, 22)
        Me.txtRegist.Name = "txtRegist"
        Me.txtRegist.ReadOnly = True
        Me.txtRegist.Size = New System.Drawing.Size(118, 20)
        Me.txtRegist.TabIndex = 335
        Me.txtRegist.TabStop = False
        '
        'txtSignal
        '
        Me.txtSignal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtSignal.Location = New System.Drawing.Point(120, 22)
        Me.txtSignal.Name = "txtSignal"
        Me.txtSignal.ReadOnly = True
        Me.txtSignal.Size = New System.Drawing.Size(60, 20)
        Me.txtSignal.TabIndex = 332
        Me.txtSignal.TabStop = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(186, 25)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(89, 13)
        Me.Label61.TabIndex = 328
        Me.Label61.Text = "Network Register"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(18, 25)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(96, 13)
        Me.Label60.TabIndex = 327
        Me.Label60.Text = "Signal Strength (%)"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.btnSvCsv)
        Me.GroupBox8.Controls.Add(Me.btnClrRec)
        Me.GroupBox8.Controls.Add(Me.Label59)
        Me.GroupBox8.Controls.Add(Me.txtMaxRec)
        Me.GroupBox8.Controls.Add(Me.txtNumRec)
        Me.GroupBox8.Controls.Add(Me.Label57)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 161)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(512, 48)
        Me.GroupBox8.TabIndex = 38
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Storage Record"
        '
        'btnSvCsv
        '
        Me.btnSvCsv.Location = New System.Drawing.Point(305, 18)
        Me.btnSvCsv.Name = "btnSvCsv"
        Me.btnSvCsv.Size = New System.Drawing.Size(69, 23)
        Me.btnSvCsv.TabIndex = 331
        Me.btnSvCsv.Text = "Save File"
        Me.btnSvCsv.UseVisualStyleBackColor = True
        '
        'btnClrRec
        '
        Me.btnClrRec.Location = New System.Drawing.Point(430, 19)
        Me.btnClrRec.Name = "btnClrRec"
        Me.btnClrRec.Size = New System.Drawing.Size(69, 23)
        Me.btnClrRec.TabIndex = 332
        Me.btnClrRec.Text = "Clear All"
        Me.btnClrRec.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(162, 23)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(51, 13)
        Me.Label59.TabIndex = 330
        Me.Label59.Text = "Maximum"
        '
        'txtMaxRec
        '
        Me.txtMaxRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtMaxRec.Location = New System.Drawing.Point(219, 19)
        Me.txtMaxRec.Name = "txtMaxRec"
        Me.txtMaxRec.ReadOnly = True
        Me.txtMaxRec.Size = New System.Drawing.Size(60, 20)
        Me.txtMaxRec.TabIndex = 329
        Me.txtMaxRec.TabStop = False
        '
        'txtNumRec
        '
        Me.txtNumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtNumRec.Location = New System.Drawing.Point(64, 19)
        Me.txtNumRec.Name = "txtNumRec"
        Me.txtNumRec.ReadOnly = True
        Me.txtNumRec.Size = New System.Drawing.Size(60, 20)
        Me.txtNumRec.TabIndex = 328
        Me.txtNumRec.TabStop = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(14, 23)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(44, 13)
        Me.Label57.TabIndex = 327
        Me.Label57.Text = "Number"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(194, 13)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(128, 23)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtSerial)
        Me.GroupBox7.Controls.Add(Me.Label56)
        Me.GroupBox7.Controls.Add(Me.txtVersion)
        Me.GroupBox7.Controls.Add(Me.txtBattVal)
        Me.GroupBox7.Controls.Add(Me.Label55)
        Me.GroupBox7.Controls.Add(Me.Label63)
        Me.GroupBox7.Controls.Add(Me.txtModName)
        Me.GroupBox7.Controls.Add(Me.Label54)
        Me.GroupBox7.Location = New System.Drawing.Point(9, 221)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(510, 84)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Module Information"
        '
        'txtSerial
        '
        Me.txtSerial.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscSystemInfo, "Serial_Number", True))
        Me.txtSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtSerial.Location = New System.Drawing.Point(121, 51)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.ReadOnly = True
        Me.txtSerial.Size = New System.Drawing.Size(126, 20)
        Me.txtSerial.TabIndex = 331
        Me.txtSerial.TabStop = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(15, 54)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(73, 13)
        Me.Label56.TabIndex = 330
        Me.Label56.Text = "Serial Number"
        '
        'txtVersion
        '
        Me.txtVersion.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscSystemInfo, "FW_Version", True))
        Me.txtVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtVersion.Location = New System.Drawing.Point(371, 25)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(126, 20)
        Me.txtVersion.TabIndex = 329
        Me.txtVersion.TabStop = False
        '
        'txtBattVal
        '
        Me.txtBattVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtBattVal.Location = New System.Drawing.Point(371, 51)
        Me.txtBattVal.Name = "txtBattVal"
        Me.txtBattVal.ReadOnly = True
        Me.txtBattVal.Size = New System.Drawing.Size(126, 20)
        Me.txtBattVal.TabIndex = 334
        Me.txtBattVal.TabStop = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(265, 28)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(87, 13)
        Me.Label55.TabIndex = 328
        Me.Label55.Text = "Firmware Version"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(266, 54)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(92, 13)
        Me.Label63.TabIndex = 333
        Me.Label63.Text = "Supply Voltage(%)"
        '
        'txtModName
        '
        Me.txtModName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscSystemInfo, "Model_Name", True))
        Me.txtModName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtModName.Location = New System.Drawing.Point(121, 25)
        Me.txtModName.Name = "txtModName"
        Me.txtModName.ReadOnly = True
        Me.txtModName.Size = New System.Drawing.Size(126, 20)
        Me.txtModName.TabIndex = 327
        Me.txtModName.TabStop = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(16, 28)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(73, 13)
        Me.Label54.TabIndex = 326
        Me.Label54.Text = "Module Name"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label99)
        Me.GroupBox6.Controls.Add(Me.lbAi4Monitor)
        Me.GroupBox6.Controls.Add(Me.Label94)
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.Label87)
        Me.GroupBox6.Controls.Add(Me.Label62)
        Me.GroupBox6.Controls.Add(Me.txtDi2Value)
        Me.GroupBox6.Controls.Add(Me.txtDi1Value)
        Me.GroupBox6.Controls.Add(Me.txtAi4Value)
        Me.GroupBox6.Controls.Add(Me.txtAi3Value)
        Me.GroupBox6.Controls.Add(Me.txtAi2Value)
        Me.GroupBox6.Controls.Add(Me.txtAi1Value)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 44)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(510, 107)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Input Value"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BackColor = System.Drawing.Color.Transparent
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label99.ForeColor = System.Drawing.Color.Blue
        Me.Label99.Location = New System.Drawing.Point(326, 48)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(72, 13)
        Me.Label99.TabIndex = 330
        Me.Label99.Text = "Digital Input 2"
        '
        'lbAi4Monitor
        '
        Me.lbAi4Monitor.AutoSize = True
        Me.lbAi4Monitor.BackColor = System.Drawing.Color.Transparent
        Me.lbAi4Monitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lbAi4Monitor.ForeColor = System.Drawing.Color.Blue
        Me.lbAi4Monitor.Location = New System.Drawing.Point(171, 48)
        Me.lbAi4Monitor.Name = "lbAi4Monitor"
        Me.lbAi4Monitor.Size = New System.Drawing.Size(48, 13)
        Me.lbAi4Monitor.TabIndex = 329
        Me.lbAi4Monitor.Text = "Pressure"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Blue
        Me.Label94.Location = New System.Drawing.Point(171, 22)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(76, 13)
        Me.Label94.TabIndex = 328
        Me.Label94.Text = "Analog Input 3"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(16, 48)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(76, 13)
        Me.Label52.TabIndex = 327
        Me.Label52.Text = "Analog Input 2"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(326, 22)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(72, 13)
        Me.Label87.TabIndex = 326
        Me.Label87.Text = "Digital Input 1"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(16, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(76, 13)
        Me.Label62.TabIndex = 325
        Me.Label62.Text = "Analog Input 1"
        '
        'txtDi2Value
        '
        Me.txtDi2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Value.Location = New System.Drawing.Point(404, 45)
        Me.txtDi2Value.Name = "txtDi2Value"
        Me.txtDi2Value.ReadOnly = True
        Me.txtDi2Value.Size = New System.Drawing.Size(59, 20)
        Me.txtDi2Value.TabIndex = 324
        Me.txtDi2Value.TabStop = False
        '
        'txtDi1Value
        '
        Me.txtDi1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Value.Location = New System.Drawing.Point(404, 19)
        Me.txtDi1Value.Name = "txtDi1Value"
        Me.txtDi1Value.ReadOnly = True
        Me.txtDi1Value.Size = New System.Drawing.Size(59, 20)
        Me.txtDi1Value.TabIndex = 323
        Me.txtDi1Value.TabStop = False
        '
        'txtAi4Value
        '
        Me.txtAi4Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi4Value.Location = New System.Drawing.Point(253, 45)
        Me.txtAi4Value.Name = "txtAi4Value"
        Me.txtAi4Value.ReadOnly = True
        Me.txtAi4Value.Size = New System.Drawing.Size(60, 20)
        Me.txtAi4Value.TabIndex = 322
        Me.txtAi4Value.TabStop = False
        '
        'txtAi3Value
        '
        Me.txtAi3Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi3Value.Location = New System.Drawing.Point(253, 19)
        Me.txtAi3Value.Name = "txtAi3Value"
        Me.txtAi3Value.ReadOnly = True
        Me.txtAi3Value.Size = New System.Drawing.Size(59, 20)
        Me.txtAi3Value.TabIndex = 321
        Me.txtAi3Value.TabStop = False
        '
        'txtAi2Value
        '
        Me.txtAi2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi2Value.Location = New System.Drawing.Point(97, 45)
        Me.txtAi2Value.Name = "txtAi2Value"
        Me.txtAi2Value.ReadOnly = True
        Me.txtAi2Value.Size = New System.Drawing.Size(60, 20)
        Me.txtAi2Value.TabIndex = 320
        Me.txtAi2Value.TabStop = False
        '
        'txtAi1Value
        '
        Me.txtAi1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi1Value.Location = New System.Drawing.Point(98, 19)
        Me.txtAi1Value.Name = "txtAi1Value"
        Me.txtAi1Value.ReadOnly = True
        Me.txtAi1Value.Size = New System.Drawing.Size(59, 20)
        Me.txtAi1Value.TabIndex = 319
        Me.txtAi1Value.TabStop = False
        '
        'CalibrateTab
        '
        Me.CalibrateTab.Controls.Add(Me.GroupBox2)
        Me.CalibrateTab.Controls.Add(Me.Label68)
        Me.CalibrateTab.Controls.Add(Me.txtWrSerial)
        Me.CalibrateTab.Controls.Add(Me.btnAccess)
        Me.CalibrateTab.Controls.Add(Me.grpCal)
        Me.CalibrateTab.Controls.Add(Me.btnWrSerial)
        Me.CalibrateTab.Location = New System.Drawing.Point(4, 22)
        Me.CalibrateTab.Name = "CalibrateTab"
        Me.CalibrateTab.Size = New System.Drawing.Size(527, 604)
        Me.CalibrateTab.TabIndex = 5
        Me.CalibrateTab.Text = "Calibrate"
        Me.CalibrateTab.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.btnSvRtc)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtFreq)
        Me.GroupBox2.Controls.Add(Me.txtCalRtc)
        Me.GroupBox2.Controls.Add(Me.btnCalRtc)
        Me.GroupBox2.Controls.Add(Me.btnRdCalRtc)
        Me.GroupBox2.Controls.Add(Me.btnGenClk)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 487)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(289, 111)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "RTC Calibration"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "RTC Compensate"
        '
        'btnSvRtc
        '
        Me.btnSvRtc.Enabled = False
        Me.btnSvRtc.Location = New System.Drawing.Point(198, 20)
        Me.btnSvRtc.Name = "btnSvRtc"
        Me.btnSvRtc.Size = New System.Drawing.Size(75, 23)
        Me.btnSvRtc.TabIndex = 43
        Me.btnSvRtc.Text = "Save Flash"
        Me.btnSvRtc.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Frequency"
        '
        'txtFreq
        '
        Me.txtFreq.Enabled = False
        Me.txtFreq.Location = New System.Drawing.Point(106, 48)
        Me.txtFreq.MaxLength = 7
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.Size = New System.Drawing.Size(86, 20)
        Me.txtFreq.TabIndex = 41
        '
        'txtCalRtc
        '
        Me.txtCalRtc.Location = New System.Drawing.Point(106, 75)
        Me.txtCalRtc.Name = "txtCalRtc"
        Me.txtCalRtc.ReadOnly = True
        Me.txtCalRtc.Size = New System.Drawing.Size(86, 20)
        Me.txtCalRtc.TabIndex = 37
        '
        'btnCalRtc
        '
        Me.btnCalRtc.Enabled = False
        Me.btnCalRtc.Location = New System.Drawing.Point(198, 46)
        Me.btnCalRtc.Name = "btnCalRtc"
        Me.btnCalRtc.Size = New System.Drawing.Size(75, 23)
        Me.btnCalRtc.TabIndex = 30
        Me.btnCalRtc.Text = "Cal"
        Me.btnCalRtc.UseVisualStyleBackColor = True
        '
        'btnRdCalRtc
        '
        Me.btnRdCalRtc.Location = New System.Drawing.Point(198, 73)
        Me.btnRdCalRtc.Name = "btnRdCalRtc"
        Me.btnRdCalRtc.Size = New System.Drawing.Size(75, 23)
        Me.btnRdCalRtc.TabIndex = 29
        Me.btnRdCalRtc.Text = "Read"
        Me.btnRdCalRtc.UseVisualStyleBackColor = True
        '
        'btnGenClk
        '
        Me.btnGenClk.Location = New System.Drawing.Point(10, 19)
        Me.btnGenClk.Name = "btnGenClk"
        Me.btnGenClk.Size = New System.Drawing.Size(75, 23)
        Me.btnGenClk.TabIndex = 27
        Me.btnGenClk.Text = "Run"
        Me.btnGenClk.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(146, 13)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(73, 13)
        Me.Label68.TabIndex = 26
        Me.Label68.Text = "Serial Number"
        '
        'txtWrSerial
        '
        Me.txtWrSerial.Location = New System.Drawing.Point(225, 10)
        Me.txtWrSerial.MaxLength = 8
        Me.txtWrSerial.Name = "txtWrSerial"
        Me.txtWrSerial.Size = New System.Drawing.Size(71, 20)
        Me.txtWrSerial.TabIndex = 26
        '
        'btnAccess
        '
        Me.btnAccess.Location = New System.Drawing.Point(429, 8)
        Me.btnAccess.Name = "btnAccess"
        Me.btnAccess.Size = New System.Drawing.Size(75, 23)
        Me.btnAccess.TabIndex = 15
        Me.btnAccess.Text = "Access"
        Me.btnAccess.UseVisualStyleBackColor = True
        '
        'grpCal
        '
        Me.grpCal.Controls.Add(Me.grpAiType)
        Me.grpCal.Controls.Add(Me.btnSvFlsh)
        Me.grpCal.Controls.Add(Me.grpPressure)
        Me.grpCal.Controls.Add(Me.btnRdAllCal)
        Me.grpCal.Controls.Add(Me.grpCurrVolt)
        Me.grpCal.Controls.Add(Me.numChannel)
        Me.grpCal.Controls.Add(Me.Label19)
        Me.grpCal.Enabled = False
        Me.grpCal.Location = New System.Drawing.Point(8, 32)
        Me.grpCal.Name = "grpCal"
        Me.grpCal.Size = New System.Drawing.Size(511, 449)
        Me.grpCal.TabIndex = 14
        Me.grpCal.TabStop = False
        Me.grpCal.Text = "Calibration"
        '
        'grpAiType
        '
        Me.grpAiType.Controls.Add(Me.btnSetType)
        Me.grpAiType.Controls.Add(Me.btnGetType)
        Me.grpAiType.Controls.Add(Me.cbxAiType)
        Me.grpAiType.Location = New System.Drawing.Point(11, 351)
        Me.grpAiType.Name = "grpAiType"
        Me.grpAiType.Size = New System.Drawing.Size(224, 81)
        Me.grpAiType.TabIndex = 30
        Me.grpAiType.TabStop = False
        Me.grpAiType.Text = "Input Type"
        '
        'btnSetType
        '
        Me.btnSetType.Location = New System.Drawing.Point(119, 49)
        Me.btnSetType.Name = "btnSetType"
        Me.btnSetType.Size = New System.Drawing.Size(87, 23)
        Me.btnSetType.TabIndex = 36
        Me.btnSetType.Text = "Set Type"
        Me.btnSetType.UseVisualStyleBackColor = True
        '
        'btnGetType
        '
        Me.btnGetType.Location = New System.Drawing.Point(24, 49)
        Me.btnGetType.Name = "btnGetType"
        Me.btnGetType.Size = New System.Drawing.Size(87, 23)
        Me.btnGetType.TabIndex = 35
        Me.btnGetType.Text = "Get Type"
        Me.btnGetType.UseVisualStyleBackColor = True
        '
        'cbxAiType
        '
        Me.cbxAiType.FormattingEnabled = True
        Me.cbxAiType.Items.AddRange(New Object() {"Current 4-20 mA", "Voltage 0-5 V", "Pressure 0-10 Bar"})
        Me.cbxAiType.Location = New System.Drawing.Point(24, 22)
        Me.cbxAiType.Name = "cbxAiType"
        Me.cbxAiType.Size = New System.Drawing.Size(182, 21)
        Me.cbxAiType.TabIndex = 0
        '
        'btnSvFlsh
        '
        Me.btnSvFlsh.Location = New System.Drawing.Point(411, 15)
        Me.btnSvFlsh.Name = "btnSvFlsh"
        Me.btnSvFlsh.Size = New System.Drawing.Size(87, 23)
        Me.btnSvFlsh.TabIndex = 29
        Me.btnSvFlsh.Text = "Save Flash"
        Me.btnSvFlsh.UseVisualStyleBackColor = True
        '
        'grpPressure
        '
        Me.grpPressure.Controls.Add(Me.Label76)
        Me.grpPressure.Controls.Add(Me.Label74)
        Me.grpPressure.Controls.Add(Me.txtZeroPresur)
        Me.grpPressure.Controls.Add(Me.Label75)
        Me.grpPressure.Controls.Add(Me.txtSpanPresur)
        Me.grpPressure.Controls.Add(Me.btnRdMinVolt)
        Me.grpPressure.Controls.Add(Me.Label69)
        Me.grpPressure.Controls.Add(Me.btnCalPresur)
        Me.grpPressure.Controls.Add(Me.txtMinVolt)
        Me.grpPressure.Controls.Add(Me.Label71)
        Me.grpPressure.Controls.Add(Me.btnRdMaxVolt)
        Me.grpPressure.Controls.Add(Me.txtMaxVolt)
        Me.grpPressure.Enabled = False
        Me.grpPressure.Location = New System.Drawing.Point(9, 223)
        Me.grpPressure.Name = "grpPressure"
        Me.grpPressure.Size = New System.Drawing.Size(493, 122)
        Me.grpPressure.TabIndex = 28
        Me.grpPressure.TabStop = False
        Me.grpPressure.Text = "Pressure"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(255, 40)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(48, 13)
        Me.Label76.TabIndex = 40
        Me.Label76.Text = "Pressure"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(341, 17)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(29, 13)
        Me.Label74.TabIndex = 37
        Me.Label74.Text = "Zero"
        '
        'txtZeroPresur
        '
        Me.txtZeroPresur.Location = New System.Drawing.Point(309, 37)
        Me.txtZeroPresur.Name = "txtZeroPresur"
        Me.txtZeroPresur.ReadOnly = True
        Me.txtZeroPresur.Size = New System.Drawing.Size(86, 20)
        Me.txtZeroPresur.TabIndex = 36
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(428, 17)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(32, 13)
        Me.Label75.TabIndex = 38
        Me.Label75.Text = "Span"
        '
        'txtSpanPresur
        '
        Me.txtSpanPresur.Location = New System.Drawing.Point(401, 37)
        Me.txtSpanPresur.Name = "txtSpanPresur"
        Me.txtSpanPresur.ReadOnly = True
        Me.txtSpanPresur.Size = New System.Drawing.Size(86, 20)
        Me.txtSpanPresur.TabIndex = 39
        '
        'btnRdMinVolt
        '
        Me.btnRdMinVolt.Location = New System.Drawing.Point(162, 35)
        Me.btnRdMinVolt.Name = "btnRdMinVolt"
        Me.btnRdMinVolt.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMinVolt.TabIndex = 34
        Me.btnRdMinVolt.Text = "Read Min"
        Me.btnRdMinVolt.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 40)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(45, 13)
        Me.Label69.TabIndex = 29
        Me.Label69.Text = "Min Volt"
        '
        'btnCalPresur
        '
        Me.btnCalPresur.Location = New System.Drawing.Point(162, 90)
        Me.btnCalPresur.Name = "btnCalPresur"
        Me.btnCalPresur.Size = New System.Drawing.Size(87, 23)
        Me.btnCalPresur.TabIndex = 35
        Me.btnCalPresur.Text = "Cal Zero Span"
        Me.btnCalPresur.UseVisualStyleBackColor = True
        '
        'txtMinVolt
        '
        Me.txtMinVolt.Location = New System.Drawing.Point(61, 37)
        Me.txtMinVolt.Name = "txtMinVolt"
        Me.txtMinVolt.ReadOnly = True
        Me.txtMinVolt.Size = New System.Drawing.Size(95, 20)
        Me.txtMinVolt.TabIndex = 30
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(6, 66)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(48, 13)
        Me.Label71.TabIndex = 31
        Me.Label71.Text = "Max Volt"
        '
        'btnRdMaxVolt
        '
        Me.btnRdMaxVolt.Location = New System.Drawing.Point(162, 61)
        Me.btnRdMaxVolt.Name = "btnRdMaxVolt"
        Me.btnRdMaxVolt.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMaxVolt.TabIndex = 33
        Me.btnRdMaxVolt.Text = "Read Max"
        Me.btnRdMaxVolt.UseVisualStyleBackColor = True
        '
        'txtMaxVolt
        '
        Me.txtMaxVolt.Location = New System.Drawing.Point(61, 63)
        Me.txtMaxVolt.Name = "txtMaxVolt"
        Me.txtMaxVolt.ReadOnly = True
        Me.txtMaxVolt.Size = New System.Drawing.Size(95, 20)
        Me.txtMaxVolt.TabIndex = 32
        '
        'btnRdAllCal
        '
        Me.btnRdAllCal.Location = New System.Drawing.Point(318, 15)
        Me.btnRdAllCal.Name = "btnRdAllCal"
        Me.btnRdAllCal.Size = New System.Drawing.Size(87, 23)
        Me.btnRdAllCal.TabIndex = 26
        Me.btnRdAllCal.Text = "Read All"
        Me.btnRdAllCal.UseVisualStyleBackColor = True
        '
        'grpCurrVolt
        '
        Me.grpCurrVolt.Controls.Add(Me.Label26)
        Me.grpCurrVolt.Controls.Add(Me.Label25)
        Me.grpCurrVolt.Controls.Add(Me.Label9)
        Me.grpCurrVolt.Controls.Add(Me.txtMinVal)
        Me.grpCurrVolt.Controls.Add(Me.txtMaxVal)
        Me.grpCurrVolt.Controls.Add(Me.btnRdMinRaw)
        Me.grpCurrVolt.Controls.Add(Me.Label66)
        Me.grpCurrVolt.Controls.Add(Me.btnCalZeSp)
        Me.grpCurrVolt.Controls.Add(Me.Label65)
        Me.grpCurrVolt.Controls.Add(Me.Label11)
        Me.grpCurrVolt.Controls.Add(Me.txtSpan2V)
        Me.grpCurrVolt.Controls.Add(Me.txtMinRaw)
        Me.grpCurrVolt.Controls.Add(Me.txtZero100mV)
        Me.grpCurrVolt.Controls.Add(Me.Label67)
        Me.grpCurrVolt.Controls.Add(Me.txtSpan1V)
        Me.grpCurrVolt.Controls.Add(Me.cbxGain)
        Me.grpCurrVolt.Controls.Add(Me.Label14)
        Me.grpCurrVolt.Controls.Add(Me.btnRdMaxRaw)
        Me.grpCurrVolt.Controls.Add(Me.txtSpan500mV)
        Me.grpCurrVolt.Controls.Add(Me.txtMaxRaw)
        Me.grpCurrVolt.Controls.Add(Me.Label15)
        Me.grpCurrVolt.Controls.Add(Me.txtZero2V)
        Me.grpCurrVolt.Controls.Add(Me.Label18)
        Me.grpCurrVolt.Controls.Add(Me.txtZero1V)
        Me.grpCurrVolt.Controls.Add(Me.txtSpan100mV)
        Me.grpCurrVolt.Controls.Add(Me.Label16)
        Me.grpCurrVolt.Controls.Add(Me.Label17)
        Me.grpCurrVolt.Controls.Add(Me.txtZero500mV)
        Me.grpCurrVolt.Location = New System.Drawing.Point(9, 40)
        Me.grpCurrVolt.Name = "grpCurrVolt"
        Me.grpCurrVolt.Size = New System.Drawing.Size(493, 182)
        Me.grpCurrVolt.TabIndex = 27
        Me.grpCurrVolt.TabStop = False
        Me.grpCurrVolt.Text = "Current and Voltage"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(264, 139)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "(Other)"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(58, 46)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(54, 13)
        Me.Label25.TabIndex = 29
        Me.Label25.Text = "Min Value"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(145, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Max Value"
        '
        'txtMinVal
        '
        Me.txtMinVal.Location = New System.Drawing.Point(48, 66)
        Me.txtMinVal.Name = "txtMinVal"
        Me.txtMinVal.ReadOnly = True
        Me.txtMinVal.Size = New System.Drawing.Size(71, 20)
        Me.txtMinVal.TabIndex = 27
        '
        'txtMaxVal
        '
        Me.txtMaxVal.Location = New System.Drawing.Point(137, 66)
        Me.txtMaxVal.Name = "txtMaxVal"
        Me.txtMaxVal.ReadOnly = True
        Me.txtMaxVal.Size = New System.Drawing.Size(71, 20)
        Me.txtMaxVal.TabIndex = 26
        '
        'btnRdMinRaw
        '
        Me.btnRdMinRaw.Location = New System.Drawing.Point(162, 96)
        Me.btnRdMinRaw.Name = "btnRdMinRaw"
        Me.btnRdMinRaw.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMinRaw.TabIndex = 24
        Me.btnRdMinRaw.Text = "Read Min"
        Me.btnRdMinRaw.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(13, 101)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(49, 13)
        Me.Label66.TabIndex = 19
        Me.Label66.Text = "Min Raw"
        '
        'btnCalZeSp
        '
        Me.btnCalZeSp.Location = New System.Drawing.Point(162, 147)
        Me.btnCalZeSp.Name = "btnCalZeSp"
        Me.btnCalZeSp.Size = New System.Drawing.Size(87, 23)
        Me.btnCalZeSp.TabIndex = 25
        Me.btnCalZeSp.Text = "Cal Zero Span"
        Me.btnCalZeSp.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(13, 22)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(29, 13)
        Me.Label65.TabIndex = 17
        Me.Label65.Text = "Gain"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(341, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Zero"
        '
        'txtSpan2V
        '
        Me.txtSpan2V.Location = New System.Drawing.Point(401, 123)
        Me.txtSpan2V.Name = "txtSpan2V"
        Me.txtSpan2V.ReadOnly = True
        Me.txtSpan2V.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan2V.TabIndex = 13
        '
        'txtMinRaw
        '
        Me.txtMinRaw.Location = New System.Drawing.Point(75, 98)
        Me.txtMinRaw.Name = "txtMinRaw"
        Me.txtMinRaw.ReadOnly = True
        Me.txtMinRaw.Size = New System.Drawing.Size(71, 20)
        Me.txtMinRaw.TabIndex = 20
        '
        'txtZero100mV
        '
        Me.txtZero100mV.Location = New System.Drawing.Point(309, 46)
        Me.txtZero100mV.Name = "txtZero100mV"
        Me.txtZero100mV.ReadOnly = True
        Me.txtZero100mV.Size = New System.Drawing.Size(86, 20)
        Me.txtZero100mV.TabIndex = 0
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(13, 127)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(52, 13)
        Me.Label67.TabIndex = 21
        Me.Label67.Text = "Max Raw"
        '
        'txtSpan1V
        '
        Me.txtSpan1V.Location = New System.Drawing.Point(401, 97)
        Me.txtSpan1V.Name = "txtSpan1V"
        Me.txtSpan1V.ReadOnly = True
        Me.txtSpan1V.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan1V.TabIndex = 12
        '
        'cbxGain
        '
        Me.cbxGain.FormattingEnabled = True
        Me.cbxGain.Items.AddRange(New Object() {"0-100 mV", "0-500 mV", "0-1 V", "0-2 V", "Others"})
        Me.cbxGain.Location = New System.Drawing.Point(48, 19)
        Me.cbxGain.Name = "cbxGain"
        Me.cbxGain.Size = New System.Drawing.Size(103, 21)
        Me.cbxGain.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(428, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Span"
        '
        'btnRdMaxRaw
        '
        Me.btnRdMaxRaw.Location = New System.Drawing.Point(162, 122)
        Me.btnRdMaxRaw.Name = "btnRdMaxRaw"
        Me.btnRdMaxRaw.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMaxRaw.TabIndex = 23
        Me.btnRdMaxRaw.Text = "Read Max"
        Me.btnRdMaxRaw.UseVisualStyleBackColor = True
        '
        'txtSpan500mV
        '
        Me.txtSpan500mV.Location = New System.Drawing.Point(401, 70)
        Me.txtSpan500mV.Name = "txtSpan500mV"
    End Sub
End Class
