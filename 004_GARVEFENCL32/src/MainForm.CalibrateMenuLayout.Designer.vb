Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        '
        'Label52
        '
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
        Me.Label87.Location = New System.Drawing.Point(347, 22)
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
        Me.Label62.Location = New System.Drawing.Point(8, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(76, 13)
        Me.Label62.TabIndex = 325
        Me.Label62.Text = "Analog Input 1"
        '
        'txtDi2Value
        '
        Me.txtDi2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Value.Location = New System.Drawing.Point(427, 45)
        Me.txtDi2Value.Name = "txtDi2Value"
        Me.txtDi2Value.ReadOnly = True
        Me.txtDi2Value.Size = New System.Drawing.Size(75, 20)
        Me.txtDi2Value.TabIndex = 324
        Me.txtDi2Value.TabStop = False
        '
        'txtDi1Value
        '
        Me.txtDi1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Value.Location = New System.Drawing.Point(427, 19)
        Me.txtDi1Value.Name = "txtDi1Value"
        Me.txtDi1Value.ReadOnly = True
        Me.txtDi1Value.Size = New System.Drawing.Size(75, 20)
        Me.txtDi1Value.TabIndex = 323
        Me.txtDi1Value.TabStop = False
        '
        'txtAi4Value
        '
        Me.txtAi4Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi4Value.Location = New System.Drawing.Point(260, 45)
        Me.txtAi4Value.Name = "txtAi4Value"
        Me.txtAi4Value.ReadOnly = True
        Me.txtAi4Value.Size = New System.Drawing.Size(75, 20)
        Me.txtAi4Value.TabIndex = 322
        Me.txtAi4Value.TabStop = False
        '
        'txtAi3Value
        '
        Me.txtAi3Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi3Value.Location = New System.Drawing.Point(260, 19)
        Me.txtAi3Value.Name = "txtAi3Value"
        Me.txtAi3Value.ReadOnly = True
        Me.txtAi3Value.Size = New System.Drawing.Size(75, 20)
        Me.txtAi3Value.TabIndex = 321
        Me.txtAi3Value.TabStop = False
        '
        'txtAi2Value
        '
        Me.txtAi2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi2Value.Location = New System.Drawing.Point(90, 45)
        Me.txtAi2Value.Name = "txtAi2Value"
        Me.txtAi2Value.ReadOnly = True
        Me.txtAi2Value.Size = New System.Drawing.Size(75, 20)
        Me.txtAi2Value.TabIndex = 320
        Me.txtAi2Value.TabStop = False
        '
        'txtAi1Value
        '
        Me.txtAi1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi1Value.Location = New System.Drawing.Point(90, 19)
        Me.txtAi1Value.Name = "txtAi1Value"
        Me.txtAi1Value.ReadOnly = True
        Me.txtAi1Value.Size = New System.Drawing.Size(75, 20)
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
        Me.btnAccess.Location = New System.Drawing.Point(419, 8)
        Me.btnAccess.Name = "btnAccess"
        Me.btnAccess.Size = New System.Drawing.Size(85, 23)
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
        Me.cbxAiType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        Me.btnRdAllCal.Location = New System.Drawing.Point(302, 15)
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
        Me.cbxGain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        Me.txtSpan500mV.ReadOnly = True
        Me.txtSpan500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan500mV.TabIndex = 11
        '
        'txtMaxRaw
        '
        Me.txtMaxRaw.Location = New System.Drawing.Point(75, 124)
        Me.txtMaxRaw.Name = "txtMaxRaw"
        Me.txtMaxRaw.ReadOnly = True
        Me.txtMaxRaw.Size = New System.Drawing.Size(71, 20)
        Me.txtMaxRaw.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(255, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "0-100 mV"
        '
        'txtZero2V
        '
        Me.txtZero2V.Location = New System.Drawing.Point(309, 123)
        Me.txtZero2V.Name = "txtZero2V"
        Me.txtZero2V.ReadOnly = True
        Me.txtZero2V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero2V.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(274, 126)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "0-2V"
        '
        'txtZero1V
        '
        Me.txtZero1V.Location = New System.Drawing.Point(309, 97)
        Me.txtZero1V.Name = "txtZero1V"
        Me.txtZero1V.ReadOnly = True
        Me.txtZero1V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero1V.TabIndex = 6
        '
        'txtSpan100mV
        '
        Me.txtSpan100mV.Location = New System.Drawing.Point(401, 46)
        Me.txtSpan100mV.Name = "txtSpan100mV"
        Me.txtSpan100mV.ReadOnly = True
        Me.txtSpan100mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan100mV.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(255, 73)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "0-500 mV"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(274, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "0-1V"
        '
        'txtZero500mV
        '
        Me.txtZero500mV.Location = New System.Drawing.Point(309, 70)
        Me.txtZero500mV.Name = "txtZero500mV"
        Me.txtZero500mV.ReadOnly = True
        Me.txtZero500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtZero500mV.TabIndex = 5
        '
        'numChannel
        '
        Me.numChannel.Location = New System.Drawing.Point(70, 18)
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
        Me.Label19.Location = New System.Drawing.Point(6, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Channel"
        '
        'btnWrSerial
        '
        Me.btnWrSerial.Location = New System.Drawing.Point(310, 8)
        Me.btnWrSerial.Name = "btnWrSerial"
        Me.btnWrSerial.Size = New System.Drawing.Size(87, 23)
        Me.btnWrSerial.TabIndex = 26
        Me.btnWrSerial.Text = "Write Serial"
        Me.btnWrSerial.UseVisualStyleBackColor = True
        '
        'tlsControl
        '
        Me.tlsControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnRead, Me.tsBtnWrite, Me.ToolStripSeparator1, Me.tsBtnImport, Me.tsBtnExport, Me.ToolStripSeparator2, Me.tsBtnRemote, Me.tsBtnRTC})
        Me.tlsControl.Location = New System.Drawing.Point(0, 24)
        Me.tlsControl.Name = "tlsControl"
        Me.tlsControl.Size = New System.Drawing.Size(535, 25)
        Me.tlsControl.Stretch = True
        Me.tlsControl.TabIndex = 1
        '
        'tsBtnRead
        '
        Me.tsBtnRead.Image = CType(resources.GetObject("tsBtnRead.Image"), System.Drawing.Image)
        Me.tsBtnRead.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRead.Name = "tsBtnRead"
        Me.tsBtnRead.Size = New System.Drawing.Size(53, 22)
        Me.tsBtnRead.Text = "Read"
        '
        'tsBtnWrite
        '
        Me.tsBtnWrite.Image = CType(resources.GetObject("tsBtnWrite.Image"), System.Drawing.Image)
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
        Me.tsBtnImport.Image = CType(resources.GetObject("tsBtnImport.Image"), System.Drawing.Image)
        Me.tsBtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnImport.Name = "tsBtnImport"
        Me.tsBtnImport.Size = New System.Drawing.Size(63, 22)
        Me.tsBtnImport.Text = "Import"
        '
        'tsBtnExport
        '
        Me.tsBtnExport.Image = CType(resources.GetObject("tsBtnExport.Image"), System.Drawing.Image)
        Me.tsBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnExport.Name = "tsBtnExport"
        Me.tsBtnExport.Size = New System.Drawing.Size(61, 22)
        Me.tsBtnExport.Text = "Export"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnRemote
        '
        Me.tsBtnRemote.Image = CType(resources.GetObject("tsBtnRemote.Image"), System.Drawing.Image)
        Me.tsBtnRemote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRemote.Name = "tsBtnRemote"
        Me.tsBtnRemote.Size = New System.Drawing.Size(68, 22)
        Me.tsBtnRemote.Text = "Remote"
        '
        'tsBtnRTC
        '
        Me.tsBtnRTC.Image = CType(resources.GetObject("tsBtnRTC.Image"), System.Drawing.Image)
        Me.tsBtnRTC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRTC.Name = "tsBtnRTC"
        Me.tsBtnRTC.Size = New System.Drawing.Size(46, 22)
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
        Me.progressBar.Location = New System.Drawing.Point(303, 690)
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
        Me.MenuStrip1.Size = New System.Drawing.Size(535, 24)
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
        Me.mnRead.Image = CType(resources.GetObject("mnRead.Image"), System.Drawing.Image)
        Me.mnRead.Name = "mnRead"
        Me.mnRead.Size = New System.Drawing.Size(110, 22)
        Me.mnRead.Text = "Read"
        '
        'mnWrite
        '
        Me.mnWrite.Image = CType(resources.GetObject("mnWrite.Image"), System.Drawing.Image)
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
        Me.mnImport.Image = CType(resources.GetObject("mnImport.Image"), System.Drawing.Image)
        Me.mnImport.Name = "mnImport"
        Me.mnImport.Size = New System.Drawing.Size(110, 22)
        Me.mnImport.Text = "Import"
        '
        'mnExport
        '
        Me.mnExport.Image = CType(resources.GetObject("mnExport.Image"), System.Drawing.Image)
        Me.mnExport.Name = "mnExport"
        Me.mnExport.Size = New System.Drawing.Size(110, 22)
        Me.mnExport.Text = "Export"
        '
        'mnMainTool
        '
        Me.mnMainTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRemote, Me.mnModem, Me.mnRTC, Me.mnAiComp, Me.TotalizerDataTypeToolStripMenuItem})
        Me.mnMainTool.Name = "mnMainTool"
        Me.mnMainTool.Size = New System.Drawing.Size(41, 20)
        Me.mnMainTool.Text = "Tool"
        '
        'mnRemote
        '
        Me.mnRemote.Image = CType(resources.GetObject("mnRemote.Image"), System.Drawing.Image)
        Me.mnRemote.Name = "mnRemote"
        Me.mnRemote.Size = New System.Drawing.Size(171, 22)
        Me.mnRemote.Text = "Remote"
        '
        'mnModem
        '
        Me.mnModem.Image = CType(resources.GetObject("mnModem.Image"), System.Drawing.Image)
        Me.mnModem.Name = "mnModem"
        Me.mnModem.Size = New System.Drawing.Size(171, 22)
        Me.mnModem.Text = "Modem Advance"
        '
        'mnRTC
        '
        Me.mnRTC.Image = CType(resources.GetObject("mnRTC.Image"), System.Drawing.Image)
        Me.mnRTC.Name = "mnRTC"
        Me.mnRTC.Size = New System.Drawing.Size(171, 22)
        Me.mnRTC.Text = "Real time clock"
        '
        'mnAiComp
        '
        Me.mnAiComp.Image = CType(resources.GetObject("mnAiComp.Image"), System.Drawing.Image)
        Me.mnAiComp.Name = "mnAiComp"
        Me.mnAiComp.Size = New System.Drawing.Size(171, 22)
        Me.mnAiComp.Text = "AI Compensate"
        '
        'TotalizerDataTypeToolStripMenuItem
        '
        Me.TotalizerDataTypeToolStripMenuItem.Name = "TotalizerDataTypeToolStripMenuItem"
        Me.TotalizerDataTypeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.TotalizerDataTypeToolStripMenuItem.Text = "Totalizer Data Type"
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
        Me.mnHelp.Image = CType(resources.GetObject("mnHelp.Image"), System.Drawing.Image)
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Size = New System.Drawing.Size(170, 22)
        Me.mnHelp.Text = "View Help"
        '
        'mnAbout
        '
        Me.mnAbout.Image = CType(resources.GetObject("mnAbout.Image"), System.Drawing.Image)
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Size = New System.Drawing.Size(170, 22)
        Me.mnAbout.Text = "About CL29 Utility"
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
        Me.statusStrip.Location = New System.Drawing.Point(0, 691)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(535, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.Stretch = False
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
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 713)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.tlsControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CL29 Utility"
        Me.tabMain.ResumeLayout(False)
        Me.InputTab.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.gpbDi1Input.ResumeLayout(False)
        Me.gpbDi1Input.PerformLayout()
        Me.grpTotal1.ResumeLayout(False)
        Me.grpTotal1.PerformLayout()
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
        Me.grpTotal2.ResumeLayout(False)
        Me.grpTotal2.PerformLayout()
        CType(Me.BscDigitalInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi2Input.ResumeLayout(False)
        Me.gpbAi2Input.PerformLayout()
        CType(Me.numAi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi1Input.ResumeLayout(False)
        Me.gpbAi1Input.PerformLayout()
        CType(Me.numAi1Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordTab.ResumeLayout(False)
        CType(Me.picBoxRec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordBox.ResumeLayout(False)
        Me.RecordBox.PerformLayout()
        Me.RecAppBox.ResumeLayout(False)
        Me.tabRec.ResumeLayout(False)
        Me.tabRecMul.ResumeLayout(False)
        Me.tabRecMul.PerformLayout()
        CType(Me.numTotalRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecApp.ResumeLayout(False)
        Me.tabRecApp.PerformLayout()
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
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MonitorTab.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.grpModem.ResumeLayout(False)
        Me.grpModem.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.CalibrateTab.ResumeLayout(False)
        Me.CalibrateTab.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpCal.ResumeLayout(False)
        Me.grpCal.PerformLayout()
        Me.grpAiType.ResumeLayout(False)
        Me.grpPressure.ResumeLayout(False)
        Me.grpPressure.PerformLayout()
        Me.grpCurrVolt.ResumeLayout(False)
        Me.grpCurrVolt.PerformLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscUploadITV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlsControl.ResumeLayout(False)
        Me.tlsControl.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        CType(Me.BscRecordITV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAiCalInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
