Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BscCalibrateInfo2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscCalibrateInfo3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscCalibrateInfo4 As System.Windows.Forms.BindingSource
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents picModem As System.Windows.Forms.PictureBox
    Friend WithEvents imgLst As System.Windows.Forms.ImageList
    Friend WithEvents tmRecStop1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStop2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStop3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStart4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStop6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStop5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecStop4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmRecSamp4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents svRec As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtDi1Off As System.Windows.Forms.TextBox
    Friend WithEvents txtDi1On As System.Windows.Forms.TextBox
    Friend WithEvents lbDi1Off As System.Windows.Forms.Label
    Friend WithEvents lbDi1On As System.Windows.Forms.Label
    Friend WithEvents txtDi2Off As System.Windows.Forms.TextBox
    Friend WithEvents txtDi2On As System.Windows.Forms.TextBox
    Friend WithEvents lbDi2Off As System.Windows.Forms.Label
    Friend WithEvents lbDi2On As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents opnRec As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BscAiCalInfo As System.Windows.Forms.BindingSource
    Friend WithEvents CalibrateTab As System.Windows.Forms.TabPage
    Friend WithEvents btnAccess As System.Windows.Forms.Button
    Friend WithEvents grpCal As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSpan2V As System.Windows.Forms.TextBox
    Friend WithEvents txtZero100mV As System.Windows.Forms.TextBox
    Friend WithEvents txtSpan1V As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSpan500mV As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSpan100mV As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtZero500mV As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtZero1V As System.Windows.Forms.TextBox
    Friend WithEvents txtZero2V As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtWrSerial As System.Windows.Forms.TextBox
    Friend WithEvents btnWrSerial As System.Windows.Forms.Button
    Friend WithEvents btnCalZeSp As System.Windows.Forms.Button
    Friend WithEvents btnRdMinRaw As System.Windows.Forms.Button
    Friend WithEvents btnRdMaxRaw As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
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
        Me.btnRefresh.Location = New System.Drawing.Point(194, 19)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(128, 23)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtAi4Value
        '
        Me.txtAi4Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi4Value.Location = New System.Drawing.Point(345, 46)
        Me.txtAi4Value.Name = "txtAi4Value"
        Me.txtAi4Value.ReadOnly = True
        Me.txtAi4Value.Size = New System.Drawing.Size(112, 20)
        Me.txtAi4Value.TabIndex = 322
        Me.txtAi4Value.TabStop = False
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
        Me.GroupBox7.Location = New System.Drawing.Point(9, 291)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(510, 113)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Module Information"
        '
        '
        '
        '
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
        'txtAi3Value
        '
        Me.txtAi3Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi3Value.Location = New System.Drawing.Point(98, 46)
        Me.txtAi3Value.Name = "txtAi3Value"
        Me.txtAi3Value.ReadOnly = True
        Me.txtAi3Value.Size = New System.Drawing.Size(112, 20)
        Me.txtAi3Value.TabIndex = 321
        Me.txtAi3Value.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.Label62)
        Me.GroupBox6.Controls.Add(Me.txtAi2Value)
        Me.GroupBox6.Controls.Add(Me.txtAi1Value)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 54)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(510, 78)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Analog Value"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(250, 22)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(76, 13)
        Me.Label52.TabIndex = 327
        Me.Label52.Text = "Analog Input 2"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(12, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(76, 13)
        Me.Label62.TabIndex = 325
        Me.Label62.Text = "Analog Input 1"
        '
        'txtAi2Value
        '
        Me.txtAi2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi2Value.Location = New System.Drawing.Point(345, 19)
        Me.txtAi2Value.Name = "txtAi2Value"
        Me.txtAi2Value.ReadOnly = True
        Me.txtAi2Value.Size = New System.Drawing.Size(112, 20)
        Me.txtAi2Value.TabIndex = 320
        Me.txtAi2Value.TabStop = False
        '
        'txtAi1Value
        '
        Me.txtAi1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi1Value.Location = New System.Drawing.Point(98, 19)
        Me.txtAi1Value.Name = "txtAi1Value"
        Me.txtAi1Value.ReadOnly = True
        Me.txtAi1Value.Size = New System.Drawing.Size(112, 20)
        Me.txtAi1Value.TabIndex = 319
        Me.txtAi1Value.TabStop = False
        '
        'CalibrateTab
        '
        Me.CalibrateTab.AutoScroll = True
        Me.CalibrateTab.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.CalibrateTab.Controls.Add(Me.GroupBox2)
        Me.grpCal.Controls.Add(Me.grpCh3)
        Me.CalibrateTab.Controls.Add(Me.Label68)
        Me.CalibrateTab.Controls.Add(Me.txtWrSerial)
        Me.CalibrateTab.Controls.Add(Me.btnAccess)
        Me.CalibrateTab.Controls.Add(Me.grpCal)
        Me.CalibrateTab.Controls.Add(Me.btnWrSerial)
        Me.CalibrateTab.Location = New System.Drawing.Point(4, 22)
        Me.CalibrateTab.Name = "CalibrateTab"
        Me.CalibrateTab.Size = New System.Drawing.Size(550, 469)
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
        Me.GroupBox2.Location = New System.Drawing.Point(17, 533)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(289, 102)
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
        'grpCh3
        '
        Me.grpCh3.Controls.Add(Me.Label76)
        Me.grpCh3.Controls.Add(Me.Label74)
        Me.grpCh3.Controls.Add(Me.txtZeroPresur)
        Me.grpCh3.Controls.Add(Me.Label75)
        Me.grpCh3.Controls.Add(Me.txtSpanPresur)
        Me.grpCh3.Controls.Add(Me.Label69)
        Me.grpCh3.Controls.Add(Me.Label71)
        Me.grpCh3.Controls.Add(Me.btnCalPresur)
        Me.grpCh3.Enabled = False
        Me.grpCh3.Location = New System.Drawing.Point(9, 242)
        Me.grpCh3.Name = "grpCh3"
        Me.grpCh3.Size = New System.Drawing.Size(493, 122)
        Me.grpCh3.TabIndex = 28
        Me.grpCh3.TabStop = False
        Me.grpCh3.Text = "Channel 3 (Pressure)"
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
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 40)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(45, 13)
        Me.Label69.TabIndex = 29
        Me.Label69.Text = "Min Volt"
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
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(146, 19)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(73, 13)
        Me.Label68.TabIndex = 26
        Me.Label68.Text = "Serial Number"
        '
        'txtWrSerial
        '
        Me.txtWrSerial.Location = New System.Drawing.Point(225, 16)
        Me.txtWrSerial.MaxLength = 8
        Me.txtWrSerial.Name = "txtWrSerial"
        Me.txtWrSerial.Size = New System.Drawing.Size(71, 20)
        Me.txtWrSerial.TabIndex = 26
        '
        'btnAccess
        '
        Me.btnAccess.Location = New System.Drawing.Point(429, 14)
        Me.btnAccess.Name = "btnAccess"
        Me.btnAccess.Size = New System.Drawing.Size(75, 23)
        Me.btnAccess.TabIndex = 15
        Me.btnAccess.Text = "Access"
        Me.btnAccess.UseVisualStyleBackColor = True
        '
        'grpCal
        '
        Me.grpCal.Controls.Add(Me.btnSvFlsh)
        Me.grpCal.Controls.Add(Me.btnRdAllCal)
        Me.grpCal.Controls.Add(Me.grpCh0to2)
        Me.grpCal.Controls.Add(Me.numChannel)
        Me.grpCal.Controls.Add(Me.Label19)
        Me.grpCal.Enabled = False
        Me.grpCal.Location = New System.Drawing.Point(8, 38)
        Me.grpCal.Name = "grpCal"
        Me.grpCal.Size = New System.Drawing.Size(511, 489)
        Me.grpCal.TabIndex = 14
        Me.grpCal.TabStop = False
        Me.grpCal.Text = "Calibration"
        '
        'btnSvFlsh
        '
        Me.btnSvFlsh.Location = New System.Drawing.Point(411, 27)
        Me.btnSvFlsh.Name = "btnSvFlsh"
        Me.btnSvFlsh.Size = New System.Drawing.Size(87, 23)
        Me.btnSvFlsh.TabIndex = 29
        Me.btnSvFlsh.Text = "Save Flash"
        Me.btnSvFlsh.UseVisualStyleBackColor = True
        '
        'btnRdAllCal
        '
        Me.btnRdAllCal.Location = New System.Drawing.Point(318, 27)
        Me.btnRdAllCal.Name = "btnRdAllCal"
        Me.btnRdAllCal.Size = New System.Drawing.Size(87, 23)
        Me.btnRdAllCal.TabIndex = 26
        Me.btnRdAllCal.Text = "Read All"
        Me.btnRdAllCal.UseVisualStyleBackColor = True
        '
        'grpCh0to2
        '
        Me.grpCh0to2.Controls.Add(Me.btnRdMinRaw)
        Me.grpCh0to2.Controls.Add(Me.Label66)
        Me.grpCh0to2.Controls.Add(Me.btnCalZeSp)
        Me.grpCh0to2.Controls.Add(Me.Label65)
        Me.grpCh0to2.Controls.Add(Me.Label11)
        Me.grpCh0to2.Controls.Add(Me.txtSpan2V)
        Me.grpCh0to2.Controls.Add(Me.txtMinRaw)
        Me.grpCh0to2.Controls.Add(Me.txtZero100mV)
        Me.grpCh0to2.Controls.Add(Me.Label67)
        Me.grpCh0to2.Controls.Add(Me.txtSpan1V)
        Me.grpCh0to2.Controls.Add(Me.cbxGain)
        Me.grpCh0to2.Controls.Add(Me.Label14)
        Me.grpCh0to2.Controls.Add(Me.btnRdMaxRaw)
        Me.grpCh0to2.Controls.Add(Me.txtSpan500mV)
        Me.grpCh0to2.Controls.Add(Me.txtMaxRaw)
        Me.grpCh0to2.Controls.Add(Me.Label15)
        Me.grpCh0to2.Controls.Add(Me.txtZero2V)
        Me.grpCh0to2.Controls.Add(Me.Label18)
        Me.grpCh0to2.Controls.Add(Me.txtZero1V)
        Me.grpCh0to2.Controls.Add(Me.txtSpan100mV)
        Me.grpCh0to2.Controls.Add(Me.Label16)
        Me.grpCh0to2.Controls.Add(Me.Label17)
        Me.grpCh0to2.Controls.Add(Me.txtZero500mV)
        Me.grpCh0to2.Location = New System.Drawing.Point(9, 56)
        Me.grpCh0to2.Name = "grpCh0to2"
        Me.grpCh0to2.Size = New System.Drawing.Size(493, 180)
        Me.grpCh0to2.TabIndex = 27
        Me.grpCh0to2.TabStop = False
        Me.grpCh0to2.Text = "Channel 0 - 2"
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        Me.grpCh3.Controls.Add(Me.txtMinVolt)
        Me.grpCh3.Controls.Add(Me.txtMaxVolt)
        Me.grpCh3.Controls.Add(Me.btnRdMinVolt)
        Me.grpCh3.Controls.Add(Me.btnRdMaxVolt)
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'txtMinVolt
        '
        Me.txtMinVolt.Location = New System.Drawing.Point(61, 37)
        Me.txtMinVolt.Name = "txtMinVolt"
        Me.txtMinVolt.ReadOnly = True
        Me.txtMinVolt.Size = New System.Drawing.Size(95, 20)
        Me.txtMinVolt.TabIndex = 30
        '
        'txtMaxVolt
        '
        Me.txtMaxVolt.Location = New System.Drawing.Point(61, 63)
        Me.txtMaxVolt.Name = "txtMaxVolt"
        Me.txtMaxVolt.ReadOnly = True
        Me.txtMaxVolt.Size = New System.Drawing.Size(95, 20)
        Me.txtMaxVolt.TabIndex = 32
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
        'btnRdMaxVolt
        '
        Me.btnRdMaxVolt.Location = New System.Drawing.Point(162, 61)
        Me.btnRdMaxVolt.Name = "btnRdMaxVolt"
        Me.btnRdMaxVolt.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMaxVolt.TabIndex = 33
        Me.btnRdMaxVolt.Text = "Read Max"
        Me.btnRdMaxVolt.UseVisualStyleBackColor = True
        '
        '
        '
        'btnRdMinRaw
        '
        Me.btnRdMinRaw.Location = New System.Drawing.Point(162, 98)
        Me.btnRdMinRaw.Name = "btnRdMinRaw"
        Me.btnRdMinRaw.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMinRaw.TabIndex = 24
        Me.btnRdMinRaw.Text = "Read Min"
        Me.btnRdMinRaw.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(13, 102)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(49, 13)
        Me.Label66.TabIndex = 19
        Me.Label66.Text = "Min Raw"
        '
        'btnCalZeSp
        '
        Me.btnCalZeSp.Location = New System.Drawing.Point(162, 149)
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
        Me.Label11.Location = New System.Drawing.Point(341, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Zero"
        '
        'txtSpan2V
        '
        Me.txtSpan2V.Location = New System.Drawing.Point(401, 118)
        Me.txtSpan2V.Name = "txtSpan2V"
        Me.txtSpan2V.ReadOnly = True
        Me.txtSpan2V.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan2V.TabIndex = 13
        '
        'txtMinRaw
        '
        Me.txtMinRaw.Location = New System.Drawing.Point(75, 99)
        Me.txtMinRaw.Name = "txtMinRaw"
        Me.txtMinRaw.ReadOnly = True
        Me.txtMinRaw.Size = New System.Drawing.Size(71, 20)
        Me.txtMinRaw.TabIndex = 20
        '
        'txtZero100mV
        '
        Me.txtZero100mV.Location = New System.Drawing.Point(309, 39)
        Me.txtZero100mV.Name = "txtZero100mV"
        Me.txtZero100mV.ReadOnly = True
        Me.txtZero100mV.Size = New System.Drawing.Size(86, 20)
        Me.txtZero100mV.TabIndex = 0
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(13, 128)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(52, 13)
        Me.Label67.TabIndex = 21
        Me.Label67.Text = "Max Raw"
        '
        'txtSpan1V
        '
        Me.txtSpan1V.Location = New System.Drawing.Point(401, 92)
        Me.txtSpan1V.Name = "txtSpan1V"
        Me.txtSpan1V.ReadOnly = True
        Me.txtSpan1V.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan1V.TabIndex = 12
        '
        'cbxGain
        '
        Me.cbxGain.FormattingEnabled = True
        Me.cbxGain.Items.AddRange(New Object() {"0-100 mV", "0-500 mV", "0-1 V", "0-2 V"})
        Me.cbxGain.Location = New System.Drawing.Point(48, 19)
        Me.cbxGain.Name = "cbxGain"
        Me.cbxGain.Size = New System.Drawing.Size(103, 21)
        Me.cbxGain.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(428, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Span"
        '
        'btnRdMaxRaw
        '
        Me.btnRdMaxRaw.Location = New System.Drawing.Point(162, 124)
        Me.btnRdMaxRaw.Name = "btnRdMaxRaw"
        Me.btnRdMaxRaw.Size = New System.Drawing.Size(87, 23)
        Me.btnRdMaxRaw.TabIndex = 23
        Me.btnRdMaxRaw.Text = "Read Max"
        Me.btnRdMaxRaw.UseVisualStyleBackColor = True
        '
        'txtSpan500mV
        '
        Me.txtSpan500mV.Location = New System.Drawing.Point(401, 65)
        Me.txtSpan500mV.Name = "txtSpan500mV"
        Me.txtSpan500mV.ReadOnly = True
        Me.txtSpan500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan500mV.TabIndex = 11
        '
        'txtMaxRaw
        '
        Me.txtMaxRaw.Location = New System.Drawing.Point(75, 125)
        Me.txtMaxRaw.Name = "txtMaxRaw"
        Me.txtMaxRaw.ReadOnly = True
        Me.txtMaxRaw.Size = New System.Drawing.Size(71, 20)
        Me.txtMaxRaw.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(255, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "0-100 mV"
        '
        'txtZero2V
        '
        Me.txtZero2V.Location = New System.Drawing.Point(309, 118)
        Me.txtZero2V.Name = "txtZero2V"
        Me.txtZero2V.ReadOnly = True
        Me.txtZero2V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero2V.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(274, 121)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "0-2V"
        '
        'txtZero1V
        '
        Me.txtZero1V.Location = New System.Drawing.Point(309, 92)
        Me.txtZero1V.Name = "txtZero1V"
        Me.txtZero1V.ReadOnly = True
        Me.txtZero1V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero1V.TabIndex = 6
        '
        'txtSpan100mV
        '
        Me.txtSpan100mV.Location = New System.Drawing.Point(401, 39)
        Me.txtSpan100mV.Name = "txtSpan100mV"
        Me.txtSpan100mV.ReadOnly = True
        Me.txtSpan100mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan100mV.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(255, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "0-500 mV"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(274, 95)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "0-1V"
        '
        'txtZero500mV
        '
        Me.txtZero500mV.Location = New System.Drawing.Point(309, 65)
        Me.txtZero500mV.Name = "txtZero500mV"
        Me.txtZero500mV.ReadOnly = True
        Me.txtZero500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtZero500mV.TabIndex = 5
        '
        'numChannel
        '
        Me.numChannel.Location = New System.Drawing.Point(70, 30)
        Me.numChannel.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numChannel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numChannel.Name = "numChannel"
        Me.numChannel.Size = New System.Drawing.Size(33, 20)
        Me.numChannel.TabIndex = 18
        Me.numChannel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Channel"
        '
        'btnWrSerial
        '
        Me.btnWrSerial.Location = New System.Drawing.Point(302, 13)
        Me.btnWrSerial.Name = "btnWrSerial"
        Me.btnWrSerial.Size = New System.Drawing.Size(87, 23)
        Me.btnWrSerial.TabIndex = 26
        Me.btnWrSerial.Text = "Write Serial"
        Me.btnWrSerial.UseVisualStyleBackColor = True
        '
        'tlsControl
        '
        Me.tlsControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnRead, Me.tsBtnWrite, Me.ToolStripSeparator1, Me.tsBtnImport, Me.tsBtnExport, Me.ToolStripSeparator2, Me.tsBtnRTC})
        Me.tlsControl.Location = New System.Drawing.Point(0, 24)
        Me.tlsControl.Name = "tlsControl"
        Me.tlsControl.Size = New System.Drawing.Size(559, 25)
        Me.tlsControl.Stretch = True
        Me.tlsControl.TabIndex = 1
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnImport
        '
        Me.tsBtnImport.Image = My.Resources.Resources.import
        Me.tsBtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnImport.Name = "tsBtnImport"
        Me.tsBtnImport.Size = New System.Drawing.Size(63, 22)
        Me.tsBtnImport.Text = "Import"
        '
        'tsBtnExport
        '
        Me.tsBtnExport.Image = My.Resources.Resources.export
        Me.tsBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnExport.Name = "tsBtnExport"
        Me.tsBtnExport.Size = New System.Drawing.Size(60, 22)
        Me.tsBtnExport.Text = "Export"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnRTC
        '
        Me.tsBtnRTC.Image = My.Resources.Resources.clock
        Me.tsBtnRTC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRTC.Name = "tsBtnRTC"
        Me.tsBtnRTC.Size = New System.Drawing.Size(49, 22)
        Me.tsBtnRTC.Text = "RTC"
        '
        'imgLst
        '
        Me.imgLst.ImageStream = CType(resources.GetObject("imgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLst.Images.SetKeyName(0, "Arrow.gif")
        Me.imgLst.Images.SetKeyName(1, "OK.png")
        Me.imgLst.Images.SetKeyName(2, "Error.png")
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(303, 719)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(229, 23)
        Me.progressBar.TabIndex = 2
        Me.progressBar.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnMainFile, Me.mnMainTool, Me.mnMainHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(559, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnMainFile
        '
        Me.mnMainFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRead, Me.mnWrite, Me.ToolStripSeparator6, Me.mnImport, Me.mnExport})
        Me.mnMainFile.Name = "mnMainFile"
        Me.mnMainFile.Size = New System.Drawing.Size(37, 20)
        Me.mnMainFile.Text = "File"
        '
        'mnRead
        '
        Me.mnRead.Image = My.Resources.Resources.address_book
        Me.mnRead.Name = "mnRead"
        Me.mnRead.Size = New System.Drawing.Size(110, 22)
        Me.mnRead.Text = "Read"
        '
        'mnWrite
        '
        Me.mnWrite.Image = My.Resources.Resources.pen_blue_01
        Me.mnWrite.Name = "mnWrite"
        Me.mnWrite.Size = New System.Drawing.Size(110, 22)
        Me.mnWrite.Text = "Write"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(107, 6)
        '
        'mnImport
        '
        Me.mnImport.Image = My.Resources.Resources.import
        Me.mnImport.Name = "mnImport"
        Me.mnImport.Size = New System.Drawing.Size(110, 22)
        Me.mnImport.Text = "Import"
        '
        'mnExport
        '
        Me.mnExport.Image = My.Resources.Resources.export
        Me.mnExport.Name = "mnExport"
        Me.mnExport.Size = New System.Drawing.Size(110, 22)
        Me.mnExport.Text = "Export"
        '
        'mnMainTool
        '
        Me.mnMainTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRTC, Me.mnAiComp})
        Me.mnMainTool.Name = "mnMainTool"
        Me.mnMainTool.Size = New System.Drawing.Size(43, 20)
        Me.mnMainTool.Text = "Tool"
        '
        'mnRTC
        '
        Me.mnRTC.Image = My.Resources.Resources.clock
        Me.mnRTC.Name = "mnRTC"
        Me.mnRTC.Size = New System.Drawing.Size(155, 22)
        Me.mnRTC.Text = "Real time clock"
        '
        'mnAiComp
        '
        Me.mnAiComp.Image = My.Resources.Resources.balance
        Me.mnAiComp.Name = "mnAiComp"
        Me.mnAiComp.Size = New System.Drawing.Size(155, 22)
        Me.mnAiComp.Text = "AI Compensate"
        '
        'mnMainHelp
        '
        Me.mnMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHelp, Me.mnAbout})
        Me.mnMainHelp.Name = "mnMainHelp"
        Me.mnMainHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnMainHelp.Text = "Help"
        '
        'mnHelp
        '
        Me.mnHelp.Image = My.Resources.Resources.help_blue
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Size = New System.Drawing.Size(185, 22)
        Me.mnHelp.Text = "View Help"
        '
        'mnAbout
        '
        Me.mnAbout.Image = My.Resources.Resources.get_info
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Size = New System.Drawing.Size(185, 22)
        Me.mnAbout.Text = "About CL30 Utility"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'RemoteToolStripMenuItem
        '
        Me.RemoteToolStripMenuItem.Name = "RemoteToolStripMenuItem"
        Me.RemoteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem.Text = "Remote"
        '
        'ReadToolStripMenuItem
        '
        Me.ReadToolStripMenuItem.Name = "ReadToolStripMenuItem"
        Me.ReadToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem.Text = "Read"
        '
        'WriteToolStripMenuItem
        '
        Me.WriteToolStripMenuItem.Name = "WriteToolStripMenuItem"
        Me.WriteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem.Text = "Write"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(149, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem1.Text = "File"
        '
        'ReadToolStripMenuItem1
        '
        Me.ReadToolStripMenuItem1.Name = "ReadToolStripMenuItem1"
        Me.ReadToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem1.Text = "Read"
        '
        'WriteToolStripMenuItem1
        '
        Me.WriteToolStripMenuItem1.Name = "WriteToolStripMenuItem1"
        Me.WriteToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem1.Text = "Write"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(149, 6)
        '
        'ImportToolStripMenuItem1
        '
        Me.ImportToolStripMenuItem1.Name = "ImportToolStripMenuItem1"
        Me.ImportToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem1.Text = "Import"
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem1.Text = "Export"
        '
        'RemoteToolStripMenuItem1
        '
        Me.RemoteToolStripMenuItem1.Name = "RemoteToolStripMenuItem1"
        Me.RemoteToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem1.Text = "Remote"
        '
        'HelpToolStripMenuItem2
        '
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem2.Text = "Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewHelpToolStripMenuItem.Text = "View help"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'FileToolStripMenuItem2
        '
        Me.FileToolStripMenuItem2.Name = "FileToolStripMenuItem2"
        Me.FileToolStripMenuItem2.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem2.Text = "File"
        '
        'ReadToolStripMenuItem2
        '
        Me.ReadToolStripMenuItem2.Name = "ReadToolStripMenuItem2"
        Me.ReadToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem2.Text = "Read"
        '
        'WriteToolStripMenuItem2
        '
        Me.WriteToolStripMenuItem2.Name = "WriteToolStripMenuItem2"
        Me.WriteToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem2.Text = "Write"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'ImportToolStripMenuItem2
        '
        Me.ImportToolStripMenuItem2.Name = "ImportToolStripMenuItem2"
        Me.ImportToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem2.Text = "Import"
        '
        'ExportToolStripMenuItem2
        '
        Me.ExportToolStripMenuItem2.Name = "ExportToolStripMenuItem2"
        Me.ExportToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem2.Text = "Export"
        '
        'RemoteToolStripMenuItem2
        '
        Me.RemoteToolStripMenuItem2.Name = "RemoteToolStripMenuItem2"
        Me.RemoteToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem2.Text = "Remote"
        '
        'HelpToolStripMenuItem3
        '
        Me.HelpToolStripMenuItem3.Name = "HelpToolStripMenuItem3"
        Me.HelpToolStripMenuItem3.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem3.Text = "Help"
        '
        'ViewHelpToolStripMenuItem1
        '
        Me.ViewHelpToolStripMenuItem1.Name = "ViewHelpToolStripMenuItem1"
        Me.ViewHelpToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ViewHelpToolStripMenuItem1.Text = "View help"
        '
        'AboutToolStripMenuItem2
        '
        Me.AboutToolStripMenuItem2.Name = "AboutToolStripMenuItem2"
        Me.AboutToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem2.Text = "About"
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 561)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(559, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.TabIndex = 346
        Me.statusStrip.Text = "StatusStrip1"
        '
        'tlsLabel
        '
        Me.tlsLabel.Name = "tlsLabel"
        Me.tlsLabel.Size = New System.Drawing.Size(85, 17)
        Me.tlsLabel.Text = "00000000000    "
        '
        'tmrShowSt
        '
        Me.tmrShowSt.Interval = 3000
        '
        'BscSystemInfo
        '
        Me.BscSystemInfo.DataSource = GetType(bcSystemInfo)
        '
        'BscAiCalInfo
        '
        Me.BscAiCalInfo.DataSource = GetType(bcAICalInfo)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 583)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.tlsControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CL30 Utility"
        Me.tabMain.ResumeLayout(False)
        Me.InputTab.ResumeLayout(False)
        Me.InputTab.PerformLayout()
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDi1Input.ResumeLayout(False)
        Me.gpbDi1Input.PerformLayout()
        CType(Me.BscDigitalInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDi1Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi4Input.ResumeLayout(False)
        Me.gpbAi4Input.PerformLayout()
        CType(Me.numAi4Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi3Input.ResumeLayout(False)
        Me.gpbAi3Input.PerformLayout()
        CType(Me.numAi3Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDi2Input.ResumeLayout(False)
        Me.gpbDi2Input.PerformLayout()
        CType(Me.BscDigitalInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi2Input.ResumeLayout(False)
        Me.gpbAi2Input.PerformLayout()
        CType(Me.numAi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi1Input.ResumeLayout(False)
        Me.gpbAi1Input.PerformLayout()
        CType(Me.numAi1Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordTab.ResumeLayout(False)
        CType(Me.picBoxRec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordBox.ResumeLayout(False)
        Me.RecordBox.PerformLayout()
        Me.grpDayWeek.ResumeLayout(False)
        Me.grpDayWeek.PerformLayout()
        Me.RecAppBox.ResumeLayout(False)
        Me.tabRec.ResumeLayout(False)
        Me.tabRecMul.ResumeLayout(False)
        Me.tabRecMul.PerformLayout()
        CType(Me.numTotalRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecApp.ResumeLayout(False)
        Me.tabRecApp.PerformLayout()
        Me.tabDigTrig.ResumeLayout(False)
        Me.tabDigTrig.PerformLayout()
        Me.UploadTab.ResumeLayout(False)
        Me.UploadTab.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.UplAppBox.ResumeLayout(False)
        Me.tabUpl.ResumeLayout(False)
        Me.tabUplMul.ResumeLayout(False)
        Me.tabUplMul.PerformLayout()
        Me.tabUplApp.ResumeLayout(False)
        Me.tabUplApp.PerformLayout()
        CType(Me.numTotalUpl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscUploadCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NetworkTab.ResumeLayout(False)
        Me.grpCommand.ResumeLayout(False)
        Me.grpCommand.PerformLayout()
        Me.pnlCreate.ResumeLayout(False)
        Me.pnlCreate.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.picModem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStGPRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStServ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MonitorTab.ResumeLayout(False)
        Me.MonitorTab.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.grpModem.ResumeLayout(False)
        Me.grpModem.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.CalibrateTab.ResumeLayout(False)
        Me.CalibrateTab.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpCh3.ResumeLayout(False)
        Me.grpCh3.PerformLayout()
        Me.grpCal.ResumeLayout(False)
        Me.grpCal.PerformLayout()
        Me.grpCh0to2.ResumeLayout(False)
        Me.grpCh0to2.PerformLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlsControl.ResumeLayout(False)
        Me.tlsControl.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscUploadITV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAiCalInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
