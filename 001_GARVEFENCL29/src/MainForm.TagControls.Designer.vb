Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'The totalizer and tag controls of the Input and Monitor tabs, laid out as in the CL32
    'plug-in's form (004_GARVEFENCL32) under the same names.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.txtSignalName = New System.Windows.Forms.TextBox()
        Me.chkSignalEn = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.txtBattName = New System.Windows.Forms.TextBox()
        Me.chkBattEn = New System.Windows.Forms.CheckBox()
        Me.chkDi1Precision = New System.Windows.Forms.CheckBox()
        Me.grpTotal1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.txtTotalName1 = New System.Windows.Forms.TextBox()
        Me.chkTotal1En = New System.Windows.Forms.CheckBox()
        Me.chkDi2Precision = New System.Windows.Forms.CheckBox()
        Me.grpTotal2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.txtTotalName2 = New System.Windows.Forms.TextBox()
        Me.chkTotal2En = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTotal2Value = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTotal1Value = New System.Windows.Forms.TextBox()
        Me.BscTagInfo4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.grpTotal1.SuspendLayout()
        Me.grpTotal2.SuspendLayout()
        CType(Me.BscTagInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'InputTab
        '
        Me.InputTab.Controls.Add(Me.GroupBox9)
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox9.Controls.Add(Me.GroupBox14)
        Me.GroupBox9.Controls.Add(Me.GroupBox11)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 524)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(510, 73)
        Me.GroupBox9.TabIndex = 18
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "OTHER"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.txtSignalName)
        Me.GroupBox14.Controls.Add(Me.chkSignalEn)
        Me.GroupBox14.Location = New System.Drawing.Point(281, 19)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(216, 43)
        Me.GroupBox14.TabIndex = 280
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Signal Strength"
        '
        'txtSignalName
        '
        Me.txtSignalName.Location = New System.Drawing.Point(77, 14)
        Me.txtSignalName.MaxLength = 15
        Me.txtSignalName.Name = "txtSignalName"
        Me.txtSignalName.Size = New System.Drawing.Size(128, 20)
        Me.txtSignalName.TabIndex = 2
        '
        'chkSignalEn
        '
        Me.chkSignalEn.AutoSize = True
        Me.chkSignalEn.Location = New System.Drawing.Point(12, 17)
        Me.chkSignalEn.Name = "chkSignalEn"
        Me.chkSignalEn.Size = New System.Drawing.Size(59, 17)
        Me.chkSignalEn.TabIndex = 1
        Me.chkSignalEn.Text = "Enable"
        Me.chkSignalEn.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.txtBattName)
        Me.GroupBox11.Controls.Add(Me.chkBattEn)
        Me.GroupBox11.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(216, 43)
        Me.GroupBox11.TabIndex = 279
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Battery Level"
        '
        'txtBattName
        '
        Me.txtBattName.Location = New System.Drawing.Point(77, 15)
        Me.txtBattName.MaxLength = 15
        Me.txtBattName.Name = "txtBattName"
        Me.txtBattName.Size = New System.Drawing.Size(128, 20)
        Me.txtBattName.TabIndex = 1
        '
        'chkBattEn
        '
        Me.chkBattEn.AutoSize = True
        Me.chkBattEn.Location = New System.Drawing.Point(12, 17)
        Me.chkBattEn.Name = "chkBattEn"
        Me.chkBattEn.Size = New System.Drawing.Size(59, 17)
        Me.chkBattEn.TabIndex = 0
        Me.chkBattEn.Text = "Enable"
        Me.chkBattEn.UseVisualStyleBackColor = True
        '
        'gpbDi1Input
        '
        Me.gpbDi1Input.Controls.Add(Me.chkDi1Precision)
        Me.gpbDi1Input.Controls.Add(Me.grpTotal1)
        '
        'chkDi1Precision
        '
        Me.chkDi1Precision.AutoSize = True
        Me.chkDi1Precision.Location = New System.Drawing.Point(146, 19)
        Me.chkDi1Precision.Name = "chkDi1Precision"
        Me.chkDi1Precision.Size = New System.Drawing.Size(88, 17)
        Me.chkDi1Precision.TabIndex = 277
        Me.chkDi1Precision.Text = "Dbl Precision"
        Me.chkDi1Precision.UseVisualStyleBackColor = True
        Me.chkDi1Precision.Visible = False
        '
        'grpTotal1
        '
        Me.grpTotal1.Controls.Add(Me.GroupBox12)
        Me.grpTotal1.Controls.Add(Me.txtTotalName1)
        Me.grpTotal1.Controls.Add(Me.chkTotal1En)
        Me.grpTotal1.Location = New System.Drawing.Point(18, 162)
        Me.grpTotal1.Name = "grpTotal1"
        Me.grpTotal1.Size = New System.Drawing.Size(222, 39)
        Me.grpTotal1.TabIndex = 276
        Me.grpTotal1.TabStop = False
        Me.grpTotal1.Text = "Totalization"
        '
        'GroupBox12
        '
        Me.GroupBox12.Location = New System.Drawing.Point(215, 57)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(200, 59)
        Me.GroupBox12.TabIndex = 280
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "GroupBox12"
        '
        'txtTotalName1
        '
        Me.txtTotalName1.Location = New System.Drawing.Point(74, 12)
        Me.txtTotalName1.Name = "txtTotalName1"
        Me.txtTotalName1.Size = New System.Drawing.Size(135, 20)
        Me.txtTotalName1.TabIndex = 273
        '
        'chkTotal1En
        '
        Me.chkTotal1En.AutoSize = True
        Me.chkTotal1En.Location = New System.Drawing.Point(8, 16)
        Me.chkTotal1En.Name = "chkTotal1En"
        Me.chkTotal1En.Size = New System.Drawing.Size(59, 17)
        Me.chkTotal1En.TabIndex = 272
        Me.chkTotal1En.Text = "Enable"
        Me.chkTotal1En.UseVisualStyleBackColor = True
        '
        'gpbDi2Input
        '
        Me.gpbDi2Input.Controls.Add(Me.chkDi2Precision)
        Me.gpbDi2Input.Controls.Add(Me.grpTotal2)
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
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.txtTotal2Value)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.txtTotal1Value)
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(215, 74)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 13)
        Me.Label31.TabIndex = 334
        Me.Label31.Text = "Total2"
        '
        'txtTotal2Value
        '
        Me.txtTotal2Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtTotal2Value.Location = New System.Drawing.Point(260, 71)
        Me.txtTotal2Value.Name = "txtTotal2Value"
        Me.txtTotal2Value.ReadOnly = True
        Me.txtTotal2Value.Size = New System.Drawing.Size(95, 20)
        Me.txtTotal2Value.TabIndex = 333
        Me.txtTotal2Value.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(47, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(37, 13)
        Me.Label27.TabIndex = 332
        Me.Label27.Text = "Total1"
        '
        'txtTotal1Value
        '
        Me.txtTotal1Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtTotal1Value.Location = New System.Drawing.Point(90, 71)
        Me.txtTotal1Value.Name = "txtTotal1Value"
        Me.txtTotal1Value.ReadOnly = True
        Me.txtTotal1Value.Size = New System.Drawing.Size(95, 20)
        Me.txtTotal1Value.TabIndex = 331
        Me.txtTotal1Value.TabStop = False
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.grpTotal1.ResumeLayout(False)
        Me.grpTotal1.PerformLayout()
        Me.grpTotal2.ResumeLayout(False)
        Me.grpTotal2.PerformLayout()
        CType(Me.BscTagInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscTagInfo1, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
