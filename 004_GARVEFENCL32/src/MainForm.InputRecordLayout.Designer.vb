Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'gpbDi2Input
        '
        Me.gpbDi2Input.Controls.Add(Me.txtDi2On)
        Me.gpbDi2Input.Controls.Add(Me.lbDi2Off)
        Me.gpbDi2Input.Controls.Add(Me.lbDi2On)
        Me.gpbDi2Input.Controls.Add(Me.chkDi2)
        Me.gpbDi2Input.Controls.Add(Me.numDi2Point)
        Me.gpbDi2Input.Controls.Add(Me.txtDi2Multiply)
        Me.gpbDi2Input.Controls.Add(Me.lbDi2Point)
        Me.gpbDi2Input.Controls.Add(Me.lbDi2Multiply)
        Me.gpbDi2Input.Controls.Add(Me.txtDi2Unit)
        Me.gpbDi2Input.Controls.Add(Me.Label141)
        Me.gpbDi2Input.Controls.Add(Me.radDi2Status)
        Me.gpbDi2Input.Controls.Add(Me.radDi2Counter)
        Me.gpbDi2Input.Controls.Add(Me.Label44)
        Me.gpbDi2Input.Controls.Add(Me.Label45)
        Me.gpbDi2Input.Controls.Add(Me.txtDi2Name)
        Me.gpbDi2Input.ForeColor = System.Drawing.Color.Black
        Me.gpbDi2Input.Location = New System.Drawing.Point(272, 305)
        Me.gpbDi2Input.Name = "gpbDi2Input"
        Me.gpbDi2Input.Size = New System.Drawing.Size(247, 213)
        Me.gpbDi2Input.TabIndex = 17
        Me.gpbDi2Input.TabStop = False
        Me.gpbDi2Input.Text = "DI2"
        '
        'chkDi2Precision
        '
        Me.chkDi2Precision.AutoSize = True
        Me.chkDi2Precision.Location = New System.Drawing.Point(146, 19)
        Me.chkDi2Precision.Name = "chkDi2Precision"
        Me.chkDi2Precision.Size = New System.Drawing.Size(88, 17)
        Me.chkDi2Precision.TabIndex = 280
        Me.chkDi2Precision.Text = "Dbl Precision"
        Me.chkDi2Precision.UseVisualStyleBackColor = True
        Me.chkDi2Precision.Visible = False
        '
        'grpTotal2
        '
        Me.grpTotal2.Controls.Add(Me.GroupBox13)
        Me.grpTotal2.Controls.Add(Me.txtTotalName2)
        Me.grpTotal2.Controls.Add(Me.chkTotal2En)
        Me.grpTotal2.Location = New System.Drawing.Point(18, 162)
        Me.grpTotal2.Name = "grpTotal2"
        Me.grpTotal2.Size = New System.Drawing.Size(222, 39)
        Me.grpTotal2.TabIndex = 279
        Me.grpTotal2.TabStop = False
        Me.grpTotal2.Text = "Totalization"
        '
        'GroupBox13
        '
        Me.GroupBox13.Location = New System.Drawing.Point(34, 76)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(200, 34)
        Me.GroupBox13.TabIndex = 280
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "GroupBox13"
        '
        'txtTotalName2
        '
        Me.txtTotalName2.Location = New System.Drawing.Point(74, 12)
        Me.txtTotalName2.Name = "txtTotalName2"
        Me.txtTotalName2.Size = New System.Drawing.Size(135, 20)
        Me.txtTotalName2.TabIndex = 273
        '
        'chkTotal2En
        '
        Me.chkTotal2En.AutoSize = True
        Me.chkTotal2En.Location = New System.Drawing.Point(8, 16)
        Me.chkTotal2En.Name = "chkTotal2En"
        Me.chkTotal2En.Size = New System.Drawing.Size(59, 17)
        Me.chkTotal2En.TabIndex = 272
        Me.chkTotal2En.Text = "Enable"
        Me.chkTotal2En.UseVisualStyleBackColor = True
        '
        'txtDi2Off
        '
        Me.txtDi2Off.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo2, "Message_Off", True))
        Me.txtDi2Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Off.Location = New System.Drawing.Point(93, 138)
        Me.txtDi2Off.MaxLength = 15
        Me.txtDi2Off.Name = "txtDi2Off"
        Me.txtDi2Off.Size = New System.Drawing.Size(134, 20)
        Me.txtDi2Off.TabIndex = 278
        '
        'txtDi2On
        '
        Me.txtDi2On.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo2, "Message_On", True))
        Me.txtDi2On.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2On.Location = New System.Drawing.Point(93, 113)
        Me.txtDi2On.MaxLength = 15
        Me.txtDi2On.Name = "txtDi2On"
        Me.txtDi2On.Size = New System.Drawing.Size(134, 20)
        Me.txtDi2On.TabIndex = 276
        '
        'lbDi2Off
        '
        Me.lbDi2Off.AutoSize = True
        Me.lbDi2Off.ForeColor = System.Drawing.Color.Black
        Me.lbDi2Off.Location = New System.Drawing.Point(30, 141)
        Me.lbDi2Off.Name = "lbDi2Off"
        Me.lbDi2Off.Size = New System.Drawing.Size(50, 13)
        Me.lbDi2Off.TabIndex = 277
        Me.lbDi2Off.Text = "Off Label"
        '
        'lbDi2On
        '
        Me.lbDi2On.AutoSize = True
        Me.lbDi2On.ForeColor = System.Drawing.Color.Black
        Me.lbDi2On.Location = New System.Drawing.Point(30, 116)
        Me.lbDi2On.Name = "lbDi2On"
        Me.lbDi2On.Size = New System.Drawing.Size(50, 13)
        Me.lbDi2On.TabIndex = 276
        Me.lbDi2On.Text = "On Label"
        '
        'chkDi2
        '
        Me.chkDi2.AutoSize = True
        Me.chkDi2.Location = New System.Drawing.Point(33, 19)
        Me.chkDi2.Name = "chkDi2"
        Me.chkDi2.Size = New System.Drawing.Size(59, 17)
        Me.chkDi2.TabIndex = 272
        Me.chkDi2.Text = "Enable"
        Me.chkDi2.UseVisualStyleBackColor = True
        '
        'numDi2Point
        '
        Me.numDi2Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscDigitalInfo2, "Point", True))
        Me.numDi2Point.Location = New System.Drawing.Point(186, 113)
        Me.numDi2Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numDi2Point.Name = "numDi2Point"
        Me.numDi2Point.Size = New System.Drawing.Size(41, 20)
        Me.numDi2Point.TabIndex = 256
        '
        'txtDi2Multiply
        '
        Me.txtDi2Multiply.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo2, "Multiply", True))
        Me.txtDi2Multiply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Multiply.Location = New System.Drawing.Point(93, 113)
        Me.txtDi2Multiply.MaxLength = 12
        Me.txtDi2Multiply.Name = "txtDi2Multiply"
        Me.txtDi2Multiply.Size = New System.Drawing.Size(41, 20)
        Me.txtDi2Multiply.TabIndex = 255
        '
        'lbDi2Point
        '
        Me.lbDi2Point.AutoSize = True
        Me.lbDi2Point.ForeColor = System.Drawing.Color.Black
        Me.lbDi2Point.Location = New System.Drawing.Point(145, 115)
        Me.lbDi2Point.Name = "lbDi2Point"
        Me.lbDi2Point.Size = New System.Drawing.Size(31, 13)
        Me.lbDi2Point.TabIndex = 254
        Me.lbDi2Point.Text = "Point"
        '
        'lbDi2Multiply
        '
        Me.lbDi2Multiply.AutoSize = True
        Me.lbDi2Multiply.ForeColor = System.Drawing.Color.Black
        Me.lbDi2Multiply.Location = New System.Drawing.Point(30, 115)
        Me.lbDi2Multiply.Name = "lbDi2Multiply"
        Me.lbDi2Multiply.Size = New System.Drawing.Size(42, 13)
        Me.lbDi2Multiply.TabIndex = 251
        Me.lbDi2Multiply.Text = "Multiply"
        '
        'txtDi2Unit
        '
        Me.txtDi2Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo2, "Unit", True))
        Me.txtDi2Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Unit.Location = New System.Drawing.Point(93, 90)
        Me.txtDi2Unit.MaxLength = 11
        Me.txtDi2Unit.Name = "txtDi2Unit"
        Me.txtDi2Unit.Size = New System.Drawing.Size(134, 20)
        Me.txtDi2Unit.TabIndex = 250
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.ForeColor = System.Drawing.Color.Black
        Me.Label141.Location = New System.Drawing.Point(30, 92)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(26, 13)
        Me.Label141.TabIndex = 249
        Me.Label141.Text = "Unit"
        '
        'radDi2Status
        '
        Me.radDi2Status.AutoSize = True
        Me.radDi2Status.Location = New System.Drawing.Point(172, 41)
        Me.radDi2Status.Name = "radDi2Status"
        Me.radDi2Status.Size = New System.Drawing.Size(55, 17)
        Me.radDi2Status.TabIndex = 1
        Me.radDi2Status.Text = "Status"
        Me.radDi2Status.UseVisualStyleBackColor = True
        '
        'radDi2Counter
        '
        Me.radDi2Counter.AutoSize = True
        Me.radDi2Counter.Checked = True
        Me.radDi2Counter.Location = New System.Drawing.Point(93, 42)
        Me.radDi2Counter.Name = "radDi2Counter"
        Me.radDi2Counter.Size = New System.Drawing.Size(62, 17)
        Me.radDi2Counter.TabIndex = 0
        Me.radDi2Counter.TabStop = True
        Me.radDi2Counter.Text = "Counter"
        Me.radDi2Counter.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(30, 45)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(31, 13)
        Me.Label44.TabIndex = 246
        Me.Label44.Text = "Type"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(30, 69)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(35, 13)
        Me.Label45.TabIndex = 247
        Me.Label45.Text = "Name"
        '
        'txtDi2Name
        '
        Me.txtDi2Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo2, "Name", True))
        Me.txtDi2Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi2Name.Location = New System.Drawing.Point(93, 66)
        Me.txtDi2Name.MaxLength = 15
        Me.txtDi2Name.Name = "txtDi2Name"
        Me.txtDi2Name.Size = New System.Drawing.Size(134, 20)
        Me.txtDi2Name.TabIndex = 2
        '
        'gpbAi2Input
        '
        Me.gpbAi2Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbAi2Input.Controls.Add(Me.chkAi2)
        Me.gpbAi2Input.Controls.Add(Me.numAi2Point)
        Me.gpbAi2Input.Controls.Add(Me.Label130)
        Me.gpbAi2Input.Controls.Add(Me.txtAi2Unit)
        Me.gpbAi2Input.Controls.Add(Me.Label46)
        Me.gpbAi2Input.Controls.Add(Me.Label47)
        Me.gpbAi2Input.Controls.Add(Me.txtAi2MinScal)
        Me.gpbAi2Input.Controls.Add(Me.Label85)
        Me.gpbAi2Input.Controls.Add(Me.txtAi2MaxScal)
        Me.gpbAi2Input.Controls.Add(Me.Label48)
        Me.gpbAi2Input.Controls.Add(Me.txtAi2Name)
        Me.gpbAi2Input.ForeColor = System.Drawing.Color.Black
        Me.gpbAi2Input.Location = New System.Drawing.Point(272, 7)
        Me.gpbAi2Input.Name = "gpbAi2Input"
        Me.gpbAi2Input.Size = New System.Drawing.Size(247, 140)
        Me.gpbAi2Input.TabIndex = 13
        Me.gpbAi2Input.TabStop = False
        Me.gpbAi2Input.Text = "AI2"
        '
        'chkAi2
        '
        Me.chkAi2.AutoSize = True
        Me.chkAi2.Location = New System.Drawing.Point(33, 19)
        Me.chkAi2.Name = "chkAi2"
        Me.chkAi2.Size = New System.Drawing.Size(59, 17)
        Me.chkAi2.TabIndex = 12
        Me.chkAi2.Text = "Enable"
        Me.chkAi2.UseVisualStyleBackColor = True
        '
        'numAi2Point
        '
        Me.numAi2Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscAnalogInfo2, "Point", True))
        Me.numAi2Point.Location = New System.Drawing.Point(186, 88)
        Me.numAi2Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numAi2Point.Name = "numAi2Point"
        Me.numAi2Point.Size = New System.Drawing.Size(41, 20)
        Me.numAi2Point.TabIndex = 11
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.ForeColor = System.Drawing.Color.Black
        Me.Label130.Location = New System.Drawing.Point(145, 91)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(31, 13)
        Me.Label130.TabIndex = 10
        Me.Label130.Text = "Point"
        '
        'txtAi2Unit
        '
        Me.txtAi2Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo2, "Unit", True))
        Me.txtAi2Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi2Unit.Location = New System.Drawing.Point(93, 65)
        Me.txtAi2Unit.MaxLength = 11
        Me.txtAi2Unit.Name = "txtAi2Unit"
        Me.txtAi2Unit.Size = New System.Drawing.Size(134, 20)
        Me.txtAi2Unit.TabIndex = 9
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(30, 68)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(26, 13)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "Unit"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(30, 114)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(54, 13)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Min Scale"
        '
        'txtAi2MinScal
        '
        Me.txtAi2MinScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo2, "Minimum_Output", True))
        Me.txtAi2MinScal.Location = New System.Drawing.Point(93, 111)
        Me.txtAi2MinScal.MaxLength = 5
        Me.txtAi2MinScal.Name = "txtAi2MinScal"
        Me.txtAi2MinScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi2MinScal.TabIndex = 3
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(30, 88)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(57, 13)
        Me.Label85.TabIndex = 4
        Me.Label85.Text = "Max Scale"
        '
        'txtAi2MaxScal
        '
        Me.txtAi2MaxScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo2, "Maximum_Output", True))
        Me.txtAi2MaxScal.Location = New System.Drawing.Point(93, 88)
        Me.txtAi2MaxScal.MaxLength = 5
        Me.txtAi2MaxScal.Name = "txtAi2MaxScal"
        Me.txtAi2MaxScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi2MaxScal.TabIndex = 2
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(30, 46)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 13)
        Me.Label48.TabIndex = 2
        Me.Label48.Text = "Name"
        '
        'txtAi2Name
        '
        Me.txtAi2Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo2, "Name", True))
        Me.txtAi2Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi2Name.Location = New System.Drawing.Point(93, 43)
        Me.txtAi2Name.MaxLength = 15
        Me.txtAi2Name.Name = "txtAi2Name"
        Me.txtAi2Name.Size = New System.Drawing.Size(134, 20)
        Me.txtAi2Name.TabIndex = 1
        '
        'gpbAi1Input
        '
        Me.gpbAi1Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbAi1Input.Controls.Add(Me.chkAi1)
        Me.gpbAi1Input.Controls.Add(Me.numAi1Point)
        Me.gpbAi1Input.Controls.Add(Me.Label49)
        Me.gpbAi1Input.Controls.Add(Me.txtAi1Unit)
        Me.gpbAi1Input.Controls.Add(Me.Label82)
        Me.gpbAi1Input.Controls.Add(Me.Label50)
        Me.gpbAi1Input.Controls.Add(Me.txtAi1MinScal)
        Me.gpbAi1Input.Controls.Add(Me.Label51)
        Me.gpbAi1Input.Controls.Add(Me.txtAi1MaxScal)
        Me.gpbAi1Input.Controls.Add(Me.Label58)
        Me.gpbAi1Input.Controls.Add(Me.txtAi1Name)
        Me.gpbAi1Input.ForeColor = System.Drawing.Color.Black
        Me.gpbAi1Input.Location = New System.Drawing.Point(8, 7)
        Me.gpbAi1Input.Name = "gpbAi1Input"
        Me.gpbAi1Input.Size = New System.Drawing.Size(247, 140)
        Me.gpbAi1Input.TabIndex = 12
        Me.gpbAi1Input.TabStop = False
        Me.gpbAi1Input.Text = "AI1"
        '
        'chkAi1
        '
        Me.chkAi1.AutoSize = True
        Me.chkAi1.Location = New System.Drawing.Point(33, 19)
        Me.chkAi1.Name = "chkAi1"
        Me.chkAi1.Size = New System.Drawing.Size(59, 17)
        Me.chkAi1.TabIndex = 11
        Me.chkAi1.Text = "Enable"
        Me.chkAi1.UseVisualStyleBackColor = True
        '
        'numAi1Point
        '
        Me.numAi1Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscAnalogInfo1, "Point", True))
        Me.numAi1Point.Location = New System.Drawing.Point(186, 90)
        Me.numAi1Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numAi1Point.Name = "numAi1Point"
        Me.numAi1Point.Size = New System.Drawing.Size(41, 20)
        Me.numAi1Point.TabIndex = 10
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(145, 92)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(31, 13)
        Me.Label49.TabIndex = 9
        Me.Label49.Text = "Point"
        '
        'txtAi1Unit
        '
        Me.txtAi1Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo1, "Unit", True))
        Me.txtAi1Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi1Unit.Location = New System.Drawing.Point(94, 65)
        Me.txtAi1Unit.MaxLength = 11
        Me.txtAi1Unit.Name = "txtAi1Unit"
        Me.txtAi1Unit.Size = New System.Drawing.Size(134, 20)
        Me.txtAi1Unit.TabIndex = 8
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(30, 69)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(26, 13)
        Me.Label82.TabIndex = 7
        Me.Label82.Text = "Unit"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(30, 115)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(54, 13)
        Me.Label50.TabIndex = 6
        Me.Label50.Text = "Min Scale"
        '
        'txtAi1MinScal
        '
        Me.txtAi1MinScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo1, "Minimum_Output", True))
        Me.txtAi1MinScal.Location = New System.Drawing.Point(93, 112)
        Me.txtAi1MinScal.MaxLength = 5
        Me.txtAi1MinScal.Name = "txtAi1MinScal"
        Me.txtAi1MinScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi1MinScal.TabIndex = 3
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(30, 92)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(57, 13)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "Max Scale"
        '
        'txtAi1MaxScal
        '
        Me.txtAi1MaxScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo1, "Maximum_Output", True))
        Me.txtAi1MaxScal.Location = New System.Drawing.Point(94, 88)
        Me.txtAi1MaxScal.MaxLength = 5
        Me.txtAi1MaxScal.Name = "txtAi1MaxScal"
        Me.txtAi1MaxScal.Size = New System.Drawing.Size(40, 20)
        Me.txtAi1MaxScal.TabIndex = 2
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(30, 46)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(35, 13)
        Me.Label58.TabIndex = 2
        Me.Label58.Text = "Name"
        '
        'txtAi1Name
        '
        Me.txtAi1Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo1, "Name", True))
        Me.txtAi1Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi1Name.Location = New System.Drawing.Point(94, 43)
        Me.txtAi1Name.MaxLength = 15
        Me.txtAi1Name.Name = "txtAi1Name"
        Me.txtAi1Name.Size = New System.Drawing.Size(134, 20)
        Me.txtAi1Name.TabIndex = 1
        '
        'RecordTab
        '
        Me.RecordTab.Controls.Add(Me.picBoxRec)
        Me.RecordTab.Controls.Add(Me.RecordBox)
        Me.RecordTab.Controls.Add(Me.tmRecSamp1)
        Me.RecordTab.Controls.Add(Me.tmRecSamp2)
        Me.RecordTab.Controls.Add(Me.tmRecSamp3)
        Me.RecordTab.Controls.Add(Me.tmRecSamp4)
        Me.RecordTab.Controls.Add(Me.tmRecSamp5)
        Me.RecordTab.Controls.Add(Me.tmRecSamp6)
        Me.RecordTab.Location = New System.Drawing.Point(4, 22)
        Me.RecordTab.Name = "RecordTab"
        Me.RecordTab.Size = New System.Drawing.Size(527, 604)
        Me.RecordTab.TabIndex = 2
        Me.RecordTab.Text = "Record"
        Me.RecordTab.UseVisualStyleBackColor = True
        '
        'picBoxRec
        '
        Me.picBoxRec.Location = New System.Drawing.Point(89, 284)
        Me.picBoxRec.Name = "picBoxRec"
        Me.picBoxRec.Size = New System.Drawing.Size(321, 301)
        Me.picBoxRec.TabIndex = 26
        Me.picBoxRec.TabStop = False
        '
        'RecordBox
        '
        Me.RecordBox.Controls.Add(Me.RecAppBox)
        Me.RecordBox.Controls.Add(Me.chkRecSat)
        Me.RecordBox.Controls.Add(Me.chkRecFri)
        Me.RecordBox.Controls.Add(Me.chkRecThu)
        Me.RecordBox.Controls.Add(Me.chkRecWed)
        Me.RecordBox.Controls.Add(Me.chkRecTue)
        Me.RecordBox.Controls.Add(Me.chkRecMon)
        Me.RecordBox.Controls.Add(Me.chkRecSun)
        Me.RecordBox.Controls.Add(Me.Label10)
        Me.RecordBox.Controls.Add(Me.Label1)
        Me.RecordBox.Controls.Add(Me.RecordMode)
        Me.RecordBox.Location = New System.Drawing.Point(8, 3)
        Me.RecordBox.Name = "RecordBox"
        Me.RecordBox.Size = New System.Drawing.Size(511, 269)
        Me.RecordBox.TabIndex = 0
        Me.RecordBox.TabStop = False
        Me.RecordBox.Text = "Record Calendar"
        '
        'RecAppBox
        '
        Me.RecAppBox.Controls.Add(Me.tabRec)
        Me.RecAppBox.Location = New System.Drawing.Point(13, 68)
        Me.RecAppBox.Name = "RecAppBox"
        Me.RecAppBox.Size = New System.Drawing.Size(472, 186)
        Me.RecAppBox.TabIndex = 21
        Me.RecAppBox.TabStop = False
        Me.RecAppBox.Text = "Multi-Interval"
        '
        'tabRec
        '
        Me.tabRec.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabRec.Controls.Add(Me.tabRecMul)
        Me.tabRec.Controls.Add(Me.tabRecApp)
        Me.tabRec.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabRec.Location = New System.Drawing.Point(6, 14)
        Me.tabRec.Multiline = True
        Me.tabRec.Name = "tabRec"
        Me.tabRec.SelectedIndex = 0
        Me.tabRec.Size = New System.Drawing.Size(460, 193)
        Me.tabRec.TabIndex = 21
        '
        'tabRecMul
        '
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg6)
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg5)
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg4)
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg3)
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg2)
        Me.tabRecMul.Controls.Add(Me.cmbRecAvg1)
        Me.tabRecMul.Controls.Add(Me.Label8)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv6)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv3)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv5)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv4)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv2)
        Me.tabRecMul.Controls.Add(Me.cmbRecItv1)
        Me.tabRecMul.Controls.Add(Me.tmRecStop6)
        Me.tabRecMul.Controls.Add(Me.tmRecStop5)
        Me.tabRecMul.Controls.Add(Me.tmRecStop4)
        Me.tabRecMul.Controls.Add(Me.tmRecStart6)
        Me.tabRecMul.Controls.Add(Me.tmRecStart5)
        Me.tabRecMul.Controls.Add(Me.tmRecStart4)
        Me.tabRecMul.Controls.Add(Me.tmRecStop3)
        Me.tabRecMul.Controls.Add(Me.tmRecStart3)
        Me.tabRecMul.Controls.Add(Me.tmRecStop2)
        Me.tabRecMul.Controls.Add(Me.tmRecStart2)
        Me.tabRecMul.Controls.Add(Me.tmRecStop1)
        Me.tabRecMul.Controls.Add(Me.tmRecStart1)
        Me.tabRecMul.Controls.Add(Me.Label12)
        Me.tabRecMul.Controls.Add(Me.numTotalRec)
        Me.tabRecMul.Controls.Add(Me.lbRec6)
        Me.tabRecMul.Controls.Add(Me.lbRec5)
        Me.tabRecMul.Controls.Add(Me.lbRec4)
        Me.tabRecMul.Controls.Add(Me.lbRec3)
        Me.tabRecMul.Controls.Add(Me.lbRec2)
        Me.tabRecMul.Controls.Add(Me.lbRec1)
        Me.tabRecMul.Controls.Add(Me.Label2)
        Me.tabRecMul.Controls.Add(Me.Label3)
        Me.tabRecMul.Controls.Add(Me.Label4)
        Me.tabRecMul.Location = New System.Drawing.Point(4, 4)
        Me.tabRecMul.Name = "tabRecMul"
        Me.tabRecMul.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRecMul.Size = New System.Drawing.Size(452, 167)
        Me.tabRecMul.TabIndex = 1
        Me.tabRecMul.Text = "Multi-Interval"
        Me.tabRecMul.UseVisualStyleBackColor = True
        '
        'cmbRecAvg6
        '
        Me.cmbRecAvg6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg6.FormattingEnabled = True
        Me.cmbRecAvg6.Location = New System.Drawing.Point(402, 138)
        Me.cmbRecAvg6.Name = "cmbRecAvg6"
        Me.cmbRecAvg6.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg6.TabIndex = 71
        '
        'cmbRecAvg5
        '
        Me.cmbRecAvg5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg5.FormattingEnabled = True
        Me.cmbRecAvg5.Location = New System.Drawing.Point(402, 115)
        Me.cmbRecAvg5.Name = "cmbRecAvg5"
        Me.cmbRecAvg5.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg5.TabIndex = 70
        '
        'cmbRecAvg4
        '
        Me.cmbRecAvg4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg4.FormattingEnabled = True
        Me.cmbRecAvg4.Location = New System.Drawing.Point(402, 92)
        Me.cmbRecAvg4.Name = "cmbRecAvg4"
        Me.cmbRecAvg4.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg4.TabIndex = 69
        '
        'cmbRecAvg3
        '
        Me.cmbRecAvg3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg3.FormattingEnabled = True
        Me.cmbRecAvg3.Location = New System.Drawing.Point(402, 68)
        Me.cmbRecAvg3.Name = "cmbRecAvg3"
        Me.cmbRecAvg3.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg3.TabIndex = 68
        '
        'cmbRecAvg2
        '
        Me.cmbRecAvg2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg2.FormattingEnabled = True
        Me.cmbRecAvg2.Location = New System.Drawing.Point(402, 45)
        Me.cmbRecAvg2.Name = "cmbRecAvg2"
        Me.cmbRecAvg2.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg2.TabIndex = 67
        '
        'cmbRecAvg1
        '
        Me.cmbRecAvg1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecAvg1.FormattingEnabled = True
        Me.cmbRecAvg1.Location = New System.Drawing.Point(402, 22)
        Me.cmbRecAvg1.Name = "cmbRecAvg1"
        Me.cmbRecAvg1.Size = New System.Drawing.Size(42, 21)
        Me.cmbRecAvg1.TabIndex = 66
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(399, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Average"
        '
        'cmbRecItv6
        '
        Me.cmbRecItv6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv6.FormattingEnabled = True
        Me.cmbRecItv6.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv6.Location = New System.Drawing.Point(302, 138)
        Me.cmbRecItv6.Name = "cmbRecItv6"
        Me.cmbRecItv6.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv6.TabIndex = 64
        '
        'cmbRecItv3
        '
        Me.cmbRecItv3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv3.FormattingEnabled = True
        Me.cmbRecItv3.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv3.Location = New System.Drawing.Point(302, 69)
        Me.cmbRecItv3.Name = "cmbRecItv3"
        Me.cmbRecItv3.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv3.TabIndex = 61
        '
        'cmbRecItv5
        '
        Me.cmbRecItv5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv5.FormattingEnabled = True
        Me.cmbRecItv5.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv5.Location = New System.Drawing.Point(302, 115)
        Me.cmbRecItv5.Name = "cmbRecItv5"
        Me.cmbRecItv5.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv5.TabIndex = 63
        '
        'cmbRecItv4
        '
        Me.cmbRecItv4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv4.FormattingEnabled = True
        Me.cmbRecItv4.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv4.Location = New System.Drawing.Point(302, 92)
        Me.cmbRecItv4.Name = "cmbRecItv4"
        Me.cmbRecItv4.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv4.TabIndex = 62
        '
        'cmbRecItv2
        '
        Me.cmbRecItv2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv2.FormattingEnabled = True
        Me.cmbRecItv2.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv2.Location = New System.Drawing.Point(302, 45)
        Me.cmbRecItv2.Name = "cmbRecItv2"
        Me.cmbRecItv2.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv2.TabIndex = 60
        '
        'cmbRecItv1
        '
        Me.cmbRecItv1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecItv1.FormattingEnabled = True
        Me.cmbRecItv1.Items.AddRange(New Object() {"1 second", "2 second", "3 second", "5 second", "10 second", "15 second", "20 second", "30 second", "1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbRecItv1.Location = New System.Drawing.Point(302, 22)
        Me.cmbRecItv1.Name = "cmbRecItv1"
        Me.cmbRecItv1.Size = New System.Drawing.Size(76, 21)
        Me.cmbRecItv1.TabIndex = 59
        '
        'tmRecStop6
        '
        Me.tmRecStop6.CustomFormat = "HH:mm"
        Me.tmRecStop6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop6.Location = New System.Drawing.Point(221, 137)
        Me.tmRecStop6.Name = "tmRecStop6"
        Me.tmRecStop6.ShowUpDown = True
        Me.tmRecStop6.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop6.TabIndex = 55
        '
        'tmRecStop5
        '
        Me.tmRecStop5.CustomFormat = "HH:mm"
        Me.tmRecStop5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop5.Location = New System.Drawing.Point(221, 114)
        Me.tmRecStop5.Name = "tmRecStop5"
        Me.tmRecStop5.ShowUpDown = True
        Me.tmRecStop5.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop5.TabIndex = 54
        '
        'tmRecStop4
        '
        Me.tmRecStop4.CustomFormat = "HH:mm"
        Me.tmRecStop4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop4.Location = New System.Drawing.Point(221, 91)
        Me.tmRecStop4.Name = "tmRecStop4"
        Me.tmRecStop4.ShowUpDown = True
        Me.tmRecStop4.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop4.TabIndex = 53
        '
        'tmRecStart6
        '
        Me.tmRecStart6.CustomFormat = "HH:mm"
        Me.tmRecStart6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart6.Location = New System.Drawing.Point(111, 137)
        Me.tmRecStart6.Name = "tmRecStart6"
        Me.tmRecStart6.ShowUpDown = True
        Me.tmRecStart6.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart6.TabIndex = 52
        '
        'tmRecStart5
        '
        Me.tmRecStart5.CustomFormat = "HH:mm"
        Me.tmRecStart5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart5.Location = New System.Drawing.Point(111, 114)
        Me.tmRecStart5.Name = "tmRecStart5"
        Me.tmRecStart5.ShowUpDown = True
        Me.tmRecStart5.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart5.TabIndex = 51
        '
        'tmRecStart4
        '
        Me.tmRecStart4.CustomFormat = "HH:mm"
        Me.tmRecStart4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart4.Location = New System.Drawing.Point(111, 91)
        Me.tmRecStart4.Name = "tmRecStart4"
        Me.tmRecStart4.ShowUpDown = True
        Me.tmRecStart4.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart4.TabIndex = 50
        '
        'tmRecStop3
        '
        Me.tmRecStop3.CustomFormat = "HH:mm"
        Me.tmRecStop3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop3.Location = New System.Drawing.Point(221, 68)
        Me.tmRecStop3.Name = "tmRecStop3"
        Me.tmRecStop3.ShowUpDown = True
        Me.tmRecStop3.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop3.TabIndex = 48
        '
        'tmRecStart3
        '
        Me.tmRecStart3.CustomFormat = "HH:mm"
        Me.tmRecStart3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart3.Location = New System.Drawing.Point(111, 68)
        Me.tmRecStart3.Name = "tmRecStart3"
        Me.tmRecStart3.ShowUpDown = True
        Me.tmRecStart3.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart3.TabIndex = 47
        '
        'tmRecStop2
        '
        Me.tmRecStop2.CustomFormat = "HH:mm"
        Me.tmRecStop2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop2.Location = New System.Drawing.Point(221, 46)
        Me.tmRecStop2.Name = "tmRecStop2"
        Me.tmRecStop2.ShowUpDown = True
        Me.tmRecStop2.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop2.TabIndex = 45
        '
        'tmRecStart2
        '
        Me.tmRecStart2.CustomFormat = "HH:mm"
        Me.tmRecStart2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart2.Location = New System.Drawing.Point(111, 46)
        Me.tmRecStart2.Name = "tmRecStart2"
        Me.tmRecStart2.ShowUpDown = True
        Me.tmRecStart2.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart2.TabIndex = 44
        '
        'tmRecStop1
        '
        Me.tmRecStop1.CustomFormat = "HH:mm"
        Me.tmRecStop1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStop1.Location = New System.Drawing.Point(221, 23)
        Me.tmRecStop1.Name = "tmRecStop1"
        Me.tmRecStop1.ShowUpDown = True
        Me.tmRecStop1.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStop1.TabIndex = 42
        '
        'tmRecStart1
        '
        Me.tmRecStart1.CustomFormat = "HH:mm"
        Me.tmRecStart1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecStart1.Location = New System.Drawing.Point(111, 23)
        Me.tmRecStart1.Name = "tmRecStart1"
        Me.tmRecStart1.ShowUpDown = True
        Me.tmRecStart1.Size = New System.Drawing.Size(55, 20)
        Me.tmRecStart1.TabIndex = 41
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Total Interval"
        '
        'numTotalRec
        '
        Me.numTotalRec.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscRecordCtrl, "Record_Total", True))
        Me.numTotalRec.Location = New System.Drawing.Point(19, 23)
        Me.numTotalRec.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numTotalRec.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTotalRec.Name = "numTotalRec"
        Me.numTotalRec.Size = New System.Drawing.Size(39, 20)
        Me.numTotalRec.TabIndex = 33
        Me.numTotalRec.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbRec6
        '
        Me.lbRec6.AutoSize = True
        Me.lbRec6.BackColor = System.Drawing.Color.DodgerBlue
        Me.lbRec6.Location = New System.Drawing.Point(81, 141)
        Me.lbRec6.Name = "lbRec6"
        Me.lbRec6.Size = New System.Drawing.Size(13, 13)
        Me.lbRec6.TabIndex = 32
        Me.lbRec6.Text = "6"
        '
        'lbRec5
        '
        Me.lbRec5.AutoSize = True
        Me.lbRec5.BackColor = System.Drawing.Color.LimeGreen
        Me.lbRec5.Location = New System.Drawing.Point(81, 118)
        Me.lbRec5.Name = "lbRec5"
        Me.lbRec5.Size = New System.Drawing.Size(13, 13)
        Me.lbRec5.TabIndex = 31
        Me.lbRec5.Text = "5"
        '
        'lbRec4
        '
        Me.lbRec4.AutoSize = True
        Me.lbRec4.BackColor = System.Drawing.Color.Gold
        Me.lbRec4.Location = New System.Drawing.Point(81, 95)
        Me.lbRec4.Name = "lbRec4"
        Me.lbRec4.Size = New System.Drawing.Size(13, 13)
        Me.lbRec4.TabIndex = 30
        Me.lbRec4.Text = "4"
        '
        'lbRec3
        '
        Me.lbRec3.AutoSize = True
        Me.lbRec3.BackColor = System.Drawing.Color.Wheat
        Me.lbRec3.Location = New System.Drawing.Point(81, 71)
        Me.lbRec3.Name = "lbRec3"
        Me.lbRec3.Size = New System.Drawing.Size(13, 13)
        Me.lbRec3.TabIndex = 29
        Me.lbRec3.Text = "3"
        '
        'lbRec2
        '
        Me.lbRec2.AutoSize = True
        Me.lbRec2.BackColor = System.Drawing.Color.Tan
        Me.lbRec2.Location = New System.Drawing.Point(81, 48)
        Me.lbRec2.Name = "lbRec2"
        Me.lbRec2.Size = New System.Drawing.Size(13, 13)
        Me.lbRec2.TabIndex = 28
        Me.lbRec2.Text = "2"
        '
        'lbRec1
        '
        Me.lbRec1.AutoSize = True
        Me.lbRec1.BackColor = System.Drawing.Color.LightGray
        Me.lbRec1.Location = New System.Drawing.Point(81, 25)
        Me.lbRec1.Name = "lbRec1"
        Me.lbRec1.Size = New System.Drawing.Size(13, 13)
        Me.lbRec1.TabIndex = 27
        Me.lbRec1.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(96, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Start Time (HH:MM)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(203, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Stop Time (HH:MM)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(310, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Interval Time"
        '
        'tabRecApp
        '
        Me.tabRecApp.Controls.Add(Me.chkRec18)
        Me.tabRecApp.Controls.Add(Me.chkRec00)
        Me.tabRecApp.Controls.Add(Me.chkRec01)
        Me.tabRecApp.Controls.Add(Me.chkRec02)
        Me.tabRecApp.Controls.Add(Me.chkRec03)
        Me.tabRecApp.Controls.Add(Me.chkRec04)
        Me.tabRecApp.Controls.Add(Me.chkRec05)
        Me.tabRecApp.Controls.Add(Me.chkRec11)
        Me.tabRecApp.Controls.Add(Me.chkRec12)
        Me.tabRecApp.Controls.Add(Me.chkRec10)
        Me.tabRecApp.Controls.Add(Me.chkRec13)
        Me.tabRecApp.Controls.Add(Me.chkRec09)
        Me.tabRecApp.Controls.Add(Me.chkRec14)
        Me.tabRecApp.Controls.Add(Me.chkRec08)
        Me.tabRecApp.Controls.Add(Me.chkRec15)
        Me.tabRecApp.Controls.Add(Me.chkRec07)
        Me.tabRecApp.Controls.Add(Me.chkRec16)
        Me.tabRecApp.Controls.Add(Me.chkRec06)
        Me.tabRecApp.Controls.Add(Me.chkRec17)
        Me.tabRecApp.Controls.Add(Me.chkRec23)
        Me.tabRecApp.Controls.Add(Me.chkRec19)
        Me.tabRecApp.Controls.Add(Me.chkRec22)
        Me.tabRecApp.Controls.Add(Me.chkRec20)
        Me.tabRecApp.Controls.Add(Me.chkRec21)
        Me.tabRecApp.Location = New System.Drawing.Point(4, 4)
        Me.tabRecApp.Name = "tabRecApp"
        Me.tabRecApp.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRecApp.Size = New System.Drawing.Size(452, 167)
        Me.tabRecApp.TabIndex = 0
        Me.tabRecApp.Text = "Appointment"
        Me.tabRecApp.UseVisualStyleBackColor = True
        '
        'chkRec18
        '
        Me.chkRec18.AutoSize = True
        Me.chkRec18.Location = New System.Drawing.Point(342, 16)
        Me.chkRec18.Name = "chkRec18"
        Me.chkRec18.Size = New System.Drawing.Size(53, 17)
        Me.chkRec18.TabIndex = 18
        Me.chkRec18.Text = "18:00"
        Me.chkRec18.UseVisualStyleBackColor = True
        '
        'chkRec00
        '
        Me.chkRec00.AutoSize = True
        Me.chkRec00.Location = New System.Drawing.Point(31, 16)
        Me.chkRec00.Name = "chkRec00"
        Me.chkRec00.Size = New System.Drawing.Size(53, 17)
        Me.chkRec00.TabIndex = 0
        Me.chkRec00.Text = "00:00"
        Me.chkRec00.UseVisualStyleBackColor = True
        '
        'chkRec01
        '
        Me.chkRec01.AutoSize = True
        Me.chkRec01.Location = New System.Drawing.Point(31, 38)
        Me.chkRec01.Name = "chkRec01"
        Me.chkRec01.Size = New System.Drawing.Size(53, 17)
        Me.chkRec01.TabIndex = 1
        Me.chkRec01.Text = "01:00"
        Me.chkRec01.UseVisualStyleBackColor = True
        '
        'chkRec02
        '
        Me.chkRec02.AutoSize = True
        Me.chkRec02.Location = New System.Drawing.Point(31, 63)
        Me.chkRec02.Name = "chkRec02"
        Me.chkRec02.Size = New System.Drawing.Size(53, 17)
        Me.chkRec02.TabIndex = 2
        Me.chkRec02.Text = "02:00"
        Me.chkRec02.UseVisualStyleBackColor = True
        '
        'chkRec03
        '
        Me.chkRec03.AutoSize = True
        Me.chkRec03.Location = New System.Drawing.Point(31, 85)
        Me.chkRec03.Name = "chkRec03"
        Me.chkRec03.Size = New System.Drawing.Size(53, 17)
        Me.chkRec03.TabIndex = 3
        Me.chkRec03.Text = "03:00"
        Me.chkRec03.UseVisualStyleBackColor = True
        '
        'chkRec04
        '
        Me.chkRec04.AutoSize = True
        Me.chkRec04.Location = New System.Drawing.Point(31, 108)
        Me.chkRec04.Name = "chkRec04"
        Me.chkRec04.Size = New System.Drawing.Size(53, 17)
        Me.chkRec04.TabIndex = 4
        Me.chkRec04.Text = "04:00"
        Me.chkRec04.UseVisualStyleBackColor = True
        '
        'chkRec05
        '
        Me.chkRec05.AutoSize = True
        Me.chkRec05.Location = New System.Drawing.Point(31, 131)
        Me.chkRec05.Name = "chkRec05"
        Me.chkRec05.Size = New System.Drawing.Size(53, 17)
        Me.chkRec05.TabIndex = 5
        Me.chkRec05.Text = "05:00"
        Me.chkRec05.UseVisualStyleBackColor = True
        '
        'chkRec11
        '
        Me.chkRec11.AutoSize = True
        Me.chkRec11.Location = New System.Drawing.Point(124, 131)
        Me.chkRec11.Name = "chkRec11"
        Me.chkRec11.Size = New System.Drawing.Size(53, 17)
        Me.chkRec11.TabIndex = 11
        Me.chkRec11.Text = "11:00"
        Me.chkRec11.UseVisualStyleBackColor = True
        '
        'chkRec12
        '
        Me.chkRec12.AutoSize = True
        Me.chkRec12.Location = New System.Drawing.Point(232, 16)
        Me.chkRec12.Name = "chkRec12"
        Me.chkRec12.Size = New System.Drawing.Size(53, 17)
        Me.chkRec12.TabIndex = 12
        Me.chkRec12.Text = "12:00"
        Me.chkRec12.UseVisualStyleBackColor = True
        '
        'chkRec10
        '
        Me.chkRec10.AutoSize = True
        Me.chkRec10.Location = New System.Drawing.Point(124, 109)
        Me.chkRec10.Name = "chkRec10"
        Me.chkRec10.Size = New System.Drawing.Size(53, 17)
        Me.chkRec10.TabIndex = 10
        Me.chkRec10.Text = "10:00"
        Me.chkRec10.UseVisualStyleBackColor = True
        '
        'chkRec13
        '
        Me.chkRec13.AutoSize = True
        Me.chkRec13.Location = New System.Drawing.Point(232, 39)
        Me.chkRec13.Name = "chkRec13"
        Me.chkRec13.Size = New System.Drawing.Size(53, 17)
        Me.chkRec13.TabIndex = 13
        Me.chkRec13.Text = "13:00"
        Me.chkRec13.UseVisualStyleBackColor = True
        '
        'chkRec09
        '
        Me.chkRec09.AutoSize = True
        Me.chkRec09.Location = New System.Drawing.Point(124, 86)
        Me.chkRec09.Name = "chkRec09"
        Me.chkRec09.Size = New System.Drawing.Size(53, 17)
        Me.chkRec09.TabIndex = 9
        Me.chkRec09.Text = "09:00"
        Me.chkRec09.UseVisualStyleBackColor = True
        '
        'chkRec14
        '
        Me.chkRec14.AutoSize = True
        Me.chkRec14.Location = New System.Drawing.Point(232, 62)
        Me.chkRec14.Name = "chkRec14"
        Me.chkRec14.Size = New System.Drawing.Size(53, 17)
        Me.chkRec14.TabIndex = 14
        Me.chkRec14.Text = "14:00"
        Me.chkRec14.UseVisualStyleBackColor = True
        '
        'chkRec08
        '
        Me.chkRec08.AutoSize = True
        Me.chkRec08.Location = New System.Drawing.Point(124, 63)
        Me.chkRec08.Name = "chkRec08"
        Me.chkRec08.Size = New System.Drawing.Size(53, 17)
        Me.chkRec08.TabIndex = 8
        Me.chkRec08.Text = "08:00"
        Me.chkRec08.UseVisualStyleBackColor = True
        '
        'chkRec15
        '
        Me.chkRec15.AutoSize = True
        Me.chkRec15.Location = New System.Drawing.Point(232, 85)
        Me.chkRec15.Name = "chkRec15"
        Me.chkRec15.Size = New System.Drawing.Size(53, 17)
        Me.chkRec15.TabIndex = 15
        Me.chkRec15.Text = "15:00"
        Me.chkRec15.UseVisualStyleBackColor = True
        '
        'chkRec07
        '
        Me.chkRec07.AutoSize = True
        Me.chkRec07.Location = New System.Drawing.Point(124, 40)
        Me.chkRec07.Name = "chkRec07"
        Me.chkRec07.Size = New System.Drawing.Size(53, 17)
        Me.chkRec07.TabIndex = 7
        Me.chkRec07.Text = "07:00"
        Me.chkRec07.UseVisualStyleBackColor = True
        '
        'chkRec16
        '
        Me.chkRec16.AutoSize = True
        Me.chkRec16.Location = New System.Drawing.Point(232, 108)
        Me.chkRec16.Name = "chkRec16"
        Me.chkRec16.Size = New System.Drawing.Size(53, 17)
        Me.chkRec16.TabIndex = 16
        Me.chkRec16.Text = "16:00"
        Me.chkRec16.UseVisualStyleBackColor = True
        '
        'chkRec06
        '
        Me.chkRec06.AutoSize = True
        Me.chkRec06.Location = New System.Drawing.Point(124, 16)
        Me.chkRec06.Name = "chkRec06"
        Me.chkRec06.Size = New System.Drawing.Size(53, 17)
        Me.chkRec06.TabIndex = 6
        Me.chkRec06.Text = "06:00"
        Me.chkRec06.UseVisualStyleBackColor = True
        '
        'chkRec17
        '
        Me.chkRec17.AutoSize = True
        Me.chkRec17.Location = New System.Drawing.Point(232, 131)
        Me.chkRec17.Name = "chkRec17"
        Me.chkRec17.Size = New System.Drawing.Size(53, 17)
        Me.chkRec17.TabIndex = 17
        Me.chkRec17.Text = "17:00"
        Me.chkRec17.UseVisualStyleBackColor = True
        '
        'chkRec23
        '
        Me.chkRec23.AutoSize = True
        Me.chkRec23.Location = New System.Drawing.Point(342, 132)
        Me.chkRec23.Name = "chkRec23"
        Me.chkRec23.Size = New System.Drawing.Size(53, 17)
        Me.chkRec23.TabIndex = 23
        Me.chkRec23.Text = "23:00"
        Me.chkRec23.UseVisualStyleBackColor = True
        '
        'chkRec19
        '
        Me.chkRec19.AutoSize = True
        Me.chkRec19.Location = New System.Drawing.Point(342, 39)
        Me.chkRec19.Name = "chkRec19"
        Me.chkRec19.Size = New System.Drawing.Size(53, 17)
        Me.chkRec19.TabIndex = 19
        Me.chkRec19.Text = "19:00"
        Me.chkRec19.UseVisualStyleBackColor = True
        '
        'chkRec22
        '
        Me.chkRec22.AutoSize = True
        Me.chkRec22.Location = New System.Drawing.Point(342, 109)
        Me.chkRec22.Name = "chkRec22"
        Me.chkRec22.Size = New System.Drawing.Size(53, 17)
        Me.chkRec22.TabIndex = 22
        Me.chkRec22.Text = "22:00"
        Me.chkRec22.UseVisualStyleBackColor = True
        '
        'chkRec20
        '
        Me.chkRec20.AutoSize = True
        Me.chkRec20.Location = New System.Drawing.Point(342, 63)
        Me.chkRec20.Name = "chkRec20"
        Me.chkRec20.Size = New System.Drawing.Size(53, 17)
        Me.chkRec20.TabIndex = 20
        Me.chkRec20.Text = "20:00"
        Me.chkRec20.UseVisualStyleBackColor = True
        '
        'chkRec21
        '
        Me.chkRec21.AutoSize = True
        Me.chkRec21.Location = New System.Drawing.Point(342, 86)
        Me.chkRec21.Name = "chkRec21"
        Me.chkRec21.Size = New System.Drawing.Size(53, 17)
        Me.chkRec21.TabIndex = 21
        Me.chkRec21.Text = "21:00"
        Me.chkRec21.UseVisualStyleBackColor = True
        '
        'chkRecSat
        '
        Me.chkRecSat.AutoSize = True
        Me.chkRecSat.BackColor = System.Drawing.Color.Violet
        Me.chkRecSat.Location = New System.Drawing.Point(410, 45)
        Me.chkRecSat.Name = "chkRecSat"
        Me.chkRecSat.Size = New System.Drawing.Size(42, 17)
        Me.chkRecSat.TabIndex = 20
        Me.chkRecSat.Text = "Sat"
        Me.chkRecSat.UseVisualStyleBackColor = False
        '
        'chkRecFri
        '
        Me.chkRecFri.AutoSize = True
        Me.chkRecFri.BackColor = System.Drawing.Color.LightBlue
        Me.chkRecFri.Location = New System.Drawing.Point(365, 45)
        Me.chkRecFri.Name = "chkRecFri"
        Me.chkRecFri.Size = New System.Drawing.Size(37, 17)
        Me.chkRecFri.TabIndex = 19
        Me.chkRecFri.Text = "Fri"
        Me.chkRecFri.UseVisualStyleBackColor = False
        '
        'chkRecThu
        '
        Me.chkRecThu.AutoSize = True
        Me.chkRecThu.BackColor = System.Drawing.Color.Orange
        Me.chkRecThu.Location = New System.Drawing.Point(312, 45)
        Me.chkRecThu.Name = "chkRecThu"
        Me.chkRecThu.Size = New System.Drawing.Size(45, 17)
        Me.chkRecThu.TabIndex = 18
        Me.chkRecThu.Text = "Thu"
        Me.chkRecThu.UseVisualStyleBackColor = False
        '
        'chkRecWed
        '
        Me.chkRecWed.AutoSize = True
        Me.chkRecWed.BackColor = System.Drawing.Color.Green
        Me.chkRecWed.Location = New System.Drawing.Point(255, 45)
        Me.chkRecWed.Name = "chkRecWed"
        Me.chkRecWed.Size = New System.Drawing.Size(49, 17)
        Me.chkRecWed.TabIndex = 17
        Me.chkRecWed.Text = "Wed"
        Me.chkRecWed.UseVisualStyleBackColor = False
        '
        'chkRecTue
        '
        Me.chkRecTue.AutoSize = True
        Me.chkRecTue.BackColor = System.Drawing.Color.Pink
        Me.chkRecTue.Location = New System.Drawing.Point(202, 45)
        Me.chkRecTue.Name = "chkRecTue"
        Me.chkRecTue.Size = New System.Drawing.Size(45, 17)
        Me.chkRecTue.TabIndex = 16
        Me.chkRecTue.Text = "Tue"
        Me.chkRecTue.UseVisualStyleBackColor = False
        '
        'chkRecMon
        '
        Me.chkRecMon.AutoSize = True
        Me.chkRecMon.BackColor = System.Drawing.Color.Yellow
        Me.chkRecMon.Location = New System.Drawing.Point(147, 45)
        Me.chkRecMon.Name = "chkRecMon"
        Me.chkRecMon.Size = New System.Drawing.Size(47, 17)
        Me.chkRecMon.TabIndex = 15
        Me.chkRecMon.Text = "Mon"
        Me.chkRecMon.UseVisualStyleBackColor = False
        '
        'chkRecSun
        '
        Me.chkRecSun.AutoSize = True
        Me.chkRecSun.BackColor = System.Drawing.Color.Red
        Me.chkRecSun.Location = New System.Drawing.Point(94, 45)
        Me.chkRecSun.Name = "chkRecSun"
        Me.chkRecSun.Size = New System.Drawing.Size(45, 17)
        Me.chkRecSun.TabIndex = 14
        Me.chkRecSun.Text = "Sun"
        Me.chkRecSun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkRecSun.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Day of week"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Mode"
        '
        'RecordMode
        '
        Me.RecordMode.AutoCompleteCustomSource.AddRange(New String() {"Multi-Interval", "Appointment"})
        Me.RecordMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecordMode.FormattingEnabled = True
        Me.RecordMode.Items.AddRange(New Object() {"Multi-Interval", "Appointment"})
        Me.RecordMode.Location = New System.Drawing.Point(54, 17)
        Me.RecordMode.Name = "RecordMode"
        Me.RecordMode.Size = New System.Drawing.Size(140, 21)
        Me.RecordMode.TabIndex = 0
        '
        'tmRecSamp1
        '
        Me.tmRecSamp1.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp1.Location = New System.Drawing.Point(459, 343)
        Me.tmRecSamp1.Name = "tmRecSamp1"
        Me.tmRecSamp1.ShowUpDown = True
        Me.tmRecSamp1.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp1.TabIndex = 43
        Me.tmRecSamp1.Visible = False
        '
        'tmRecSamp2
        '
        Me.tmRecSamp2.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp2.Location = New System.Drawing.Point(459, 364)
        Me.tmRecSamp2.Name = "tmRecSamp2"
        Me.tmRecSamp2.ShowUpDown = True
        Me.tmRecSamp2.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp2.TabIndex = 46
        Me.tmRecSamp2.Visible = False
        '
        'tmRecSamp3
        '
        Me.tmRecSamp3.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp3.Location = New System.Drawing.Point(459, 387)
        Me.tmRecSamp3.Name = "tmRecSamp3"
        Me.tmRecSamp3.ShowUpDown = True
        Me.tmRecSamp3.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp3.TabIndex = 49
        Me.tmRecSamp3.Visible = False
        '
        'tmRecSamp4
        '
        Me.tmRecSamp4.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp4.Location = New System.Drawing.Point(459, 408)
        Me.tmRecSamp4.Name = "tmRecSamp4"
        Me.tmRecSamp4.ShowUpDown = True
        Me.tmRecSamp4.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp4.TabIndex = 56
        Me.tmRecSamp4.Visible = False
        '
        'tmRecSamp5
        '
        Me.tmRecSamp5.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp5.Location = New System.Drawing.Point(459, 434)
        Me.tmRecSamp5.Name = "tmRecSamp5"
        Me.tmRecSamp5.ShowUpDown = True
        Me.tmRecSamp5.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp5.TabIndex = 57
        Me.tmRecSamp5.Visible = False
        '
        'tmRecSamp6
        '
        Me.tmRecSamp6.CustomFormat = "HH:mm:ss"
        Me.tmRecSamp6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmRecSamp6.Location = New System.Drawing.Point(459, 457)
        Me.tmRecSamp6.Name = "tmRecSamp6"
        Me.tmRecSamp6.ShowUpDown = True
        Me.tmRecSamp6.Size = New System.Drawing.Size(34, 20)
        Me.tmRecSamp6.TabIndex = 58
        Me.tmRecSamp6.Visible = False
        '
        'UploadTab
        '
        Me.UploadTab.Controls.Add(Me.GroupBox1)
        Me.UploadTab.Controls.Add(Me.Label13)
        Me.UploadTab.Controls.Add(Me.tmUplSamp6)
        Me.UploadTab.Controls.Add(Me.Label21)
        Me.UploadTab.Controls.Add(Me.Label20)
        Me.UploadTab.Controls.Add(Me.numTotalUpl)
        Me.UploadTab.Controls.Add(Me.tmUplStart1)
        Me.UploadTab.Controls.Add(Me.tmUplSamp5)
        Me.UploadTab.Controls.Add(Me.lbUpl1)
        Me.UploadTab.Controls.Add(Me.tmUplSamp4)
        Me.UploadTab.Controls.Add(Me.lbUpl2)
        Me.UploadTab.Controls.Add(Me.tmUplStop6)
        Me.UploadTab.Controls.Add(Me.lbUpl3)
        Me.UploadTab.Controls.Add(Me.tmUplStop5)
        Me.UploadTab.Controls.Add(Me.lbUpl4)
        Me.UploadTab.Controls.Add(Me.tmUplStop4)
        Me.UploadTab.Controls.Add(Me.lbUpl5)
        Me.UploadTab.Controls.Add(Me.tmUplStart6)
        Me.UploadTab.Controls.Add(Me.lbUpl6)
        Me.UploadTab.Controls.Add(Me.tmUplStart5)
        Me.UploadTab.Controls.Add(Me.tmUplStart2)
        Me.UploadTab.Controls.Add(Me.tmUplStart4)
        Me.UploadTab.Controls.Add(Me.tmUplStart3)
        Me.UploadTab.Controls.Add(Me.tmUplSamp3)
        Me.UploadTab.Controls.Add(Me.tmUplStop1)
        Me.UploadTab.Controls.Add(Me.tmUplSamp2)
        Me.UploadTab.Controls.Add(Me.tmUplStop2)
        Me.UploadTab.Controls.Add(Me.tmUplSamp1)
        Me.UploadTab.Controls.Add(Me.tmUplStop3)
        Me.UploadTab.Location = New System.Drawing.Point(4, 22)
        Me.UploadTab.Name = "UploadTab"
        Me.UploadTab.Size = New System.Drawing.Size(527, 604)
        Me.UploadTab.TabIndex = 6
        Me.UploadTab.Text = "Upload"
        Me.UploadTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UplAppBox)
        Me.GroupBox1.Controls.Add(Me.chkUplSat)
        Me.GroupBox1.Controls.Add(Me.chkUplFri)
        Me.GroupBox1.Controls.Add(Me.chkUplThu)
        Me.GroupBox1.Controls.Add(Me.chkUplWed)
        Me.GroupBox1.Controls.Add(Me.chkUplTue)
        Me.GroupBox1.Controls.Add(Me.chkUplMon)
        Me.GroupBox1.Controls.Add(Me.chkUplSun)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.UploadMode)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(511, 273)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Upload Calendar"
        '
        'UplAppBox
        '
        Me.UplAppBox.Controls.Add(Me.tabUpl)
        Me.UplAppBox.Location = New System.Drawing.Point(13, 68)
        Me.UplAppBox.Name = "UplAppBox"
        Me.UplAppBox.Size = New System.Drawing.Size(472, 196)
        Me.UplAppBox.TabIndex = 21
        Me.UplAppBox.TabStop = False
    End Sub

End Class
