Partial Class MainForm
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'UplAppBox
        '
        Me.UplAppBox.Text = "Interval"
        '
        'tabUpl
        '
        Me.tabUpl.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabUpl.Controls.Add(Me.tabUplMul)
        Me.tabUpl.Controls.Add(Me.tabUplApp)
        Me.tabUpl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUpl.Location = New System.Drawing.Point(6, 14)
        Me.tabUpl.Multiline = True
        Me.tabUpl.Name = "tabUpl"
        Me.tabUpl.SelectedIndex = 0
        Me.tabUpl.Size = New System.Drawing.Size(460, 203)
        Me.tabUpl.TabIndex = 21
        '
        'tabUplMul
        '
        Me.tabUplMul.Controls.Add(Me.cmbUplItv)
        Me.tabUplMul.Controls.Add(Me.Label22)
        Me.tabUplMul.Location = New System.Drawing.Point(4, 4)
        Me.tabUplMul.Name = "tabUplMul"
        Me.tabUplMul.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUplMul.Size = New System.Drawing.Size(452, 177)
        Me.tabUplMul.TabIndex = 1
        Me.tabUplMul.Text = "Interval"
        Me.tabUplMul.UseVisualStyleBackColor = True
        '
        'cmbUplItv
        '
        Me.cmbUplItv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUplItv.FormattingEnabled = True
        Me.cmbUplItv.Items.AddRange(New Object() {"1 minute", "2 minute", "3 minute", "5 minute", "10 minute", "15 minute", "20 minute", "30 minute", "1 hour"})
        Me.cmbUplItv.Location = New System.Drawing.Point(208, 67)
        Me.cmbUplItv.Name = "cmbUplItv"
        Me.cmbUplItv.Size = New System.Drawing.Size(73, 21)
        Me.cmbUplItv.TabIndex = 60
        Me.cmbUplItv.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(113, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(68, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Interval Time"
        '
        'tabUplApp
        '
        Me.tabUplApp.Controls.Add(Me.chkUpl18)
        Me.tabUplApp.Controls.Add(Me.chkUpl00)
        Me.tabUplApp.Controls.Add(Me.chkUpl01)
        Me.tabUplApp.Controls.Add(Me.chkUpl02)
        Me.tabUplApp.Controls.Add(Me.chkUpl03)
        Me.tabUplApp.Controls.Add(Me.chkUpl04)
        Me.tabUplApp.Controls.Add(Me.chkUpl05)
        Me.tabUplApp.Controls.Add(Me.chkUpl11)
        Me.tabUplApp.Controls.Add(Me.chkUpl12)
        Me.tabUplApp.Controls.Add(Me.chkUpl10)
        Me.tabUplApp.Controls.Add(Me.chkUpl13)
        Me.tabUplApp.Controls.Add(Me.chkUpl09)
        Me.tabUplApp.Controls.Add(Me.chkUpl14)
        Me.tabUplApp.Controls.Add(Me.chkUpl08)
        Me.tabUplApp.Controls.Add(Me.chkUpl15)
        Me.tabUplApp.Controls.Add(Me.chkUpl07)
        Me.tabUplApp.Controls.Add(Me.chkUpl16)
        Me.tabUplApp.Controls.Add(Me.chkUpl06)
        Me.tabUplApp.Controls.Add(Me.chkUpl17)
        Me.tabUplApp.Controls.Add(Me.chkUpl23)
        Me.tabUplApp.Controls.Add(Me.chkUpl19)
        Me.tabUplApp.Controls.Add(Me.chkUpl22)
        Me.tabUplApp.Controls.Add(Me.chkUpl20)
        Me.tabUplApp.Controls.Add(Me.chkUpl21)
        Me.tabUplApp.Location = New System.Drawing.Point(4, 4)
        Me.tabUplApp.Name = "tabUplApp"
        Me.tabUplApp.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUplApp.Size = New System.Drawing.Size(452, 177)
        Me.tabUplApp.TabIndex = 0
        Me.tabUplApp.Text = "Appointment"
        Me.tabUplApp.UseVisualStyleBackColor = True
        '
        'chkUpl18
        '
        Me.chkUpl18.AutoSize = True
        Me.chkUpl18.Location = New System.Drawing.Point(342, 16)
        Me.chkUpl18.Name = "chkUpl18"
        Me.chkUpl18.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl18.TabIndex = 18
        Me.chkUpl18.Text = "18:00"
        Me.chkUpl18.UseVisualStyleBackColor = True
        '
        'chkUpl00
        '
        Me.chkUpl00.AutoSize = True
        Me.chkUpl00.Location = New System.Drawing.Point(31, 16)
        Me.chkUpl00.Name = "chkUpl00"
        Me.chkUpl00.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl00.TabIndex = 0
        Me.chkUpl00.Text = "00:00"
        Me.chkUpl00.UseVisualStyleBackColor = True
        '
        'chkUpl01
        '
        Me.chkUpl01.AutoSize = True
        Me.chkUpl01.Location = New System.Drawing.Point(31, 38)
        Me.chkUpl01.Name = "chkUpl01"
        Me.chkUpl01.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl01.TabIndex = 1
        Me.chkUpl01.Text = "01:00"
        Me.chkUpl01.UseVisualStyleBackColor = True
        '
        'chkUpl02
        '
        Me.chkUpl02.AutoSize = True
        Me.chkUpl02.Location = New System.Drawing.Point(31, 63)
        Me.chkUpl02.Name = "chkUpl02"
        Me.chkUpl02.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl02.TabIndex = 2
        Me.chkUpl02.Text = "02:00"
        Me.chkUpl02.UseVisualStyleBackColor = True
        '
        'chkUpl03
        '
        Me.chkUpl03.AutoSize = True
        Me.chkUpl03.Location = New System.Drawing.Point(31, 85)
        Me.chkUpl03.Name = "chkUpl03"
        Me.chkUpl03.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl03.TabIndex = 3
        Me.chkUpl03.Text = "03:00"
        Me.chkUpl03.UseVisualStyleBackColor = True
        '
        'chkUpl04
        '
        Me.chkUpl04.AutoSize = True
        Me.chkUpl04.Location = New System.Drawing.Point(31, 108)
        Me.chkUpl04.Name = "chkUpl04"
        Me.chkUpl04.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl04.TabIndex = 4
        Me.chkUpl04.Text = "04:00"
        Me.chkUpl04.UseVisualStyleBackColor = True
        '
        'chkUpl05
        '
        Me.chkUpl05.AutoSize = True
        Me.chkUpl05.Location = New System.Drawing.Point(31, 131)
        Me.chkUpl05.Name = "chkUpl05"
        Me.chkUpl05.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl05.TabIndex = 5
        Me.chkUpl05.Text = "05:00"
        Me.chkUpl05.UseVisualStyleBackColor = True
        '
        'chkUpl11
        '
        Me.chkUpl11.AutoSize = True
        Me.chkUpl11.Location = New System.Drawing.Point(124, 131)
        Me.chkUpl11.Name = "chkUpl11"
        Me.chkUpl11.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl11.TabIndex = 11
        Me.chkUpl11.Text = "11:00"
        Me.chkUpl11.UseVisualStyleBackColor = True
        '
        'chkUpl12
        '
        Me.chkUpl12.AutoSize = True
        Me.chkUpl12.Location = New System.Drawing.Point(232, 16)
        Me.chkUpl12.Name = "chkUpl12"
        Me.chkUpl12.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl12.TabIndex = 12
        Me.chkUpl12.Text = "12:00"
        Me.chkUpl12.UseVisualStyleBackColor = True
        '
        'chkUpl10
        '
        Me.chkUpl10.AutoSize = True
        Me.chkUpl10.Location = New System.Drawing.Point(124, 109)
        Me.chkUpl10.Name = "chkUpl10"
        Me.chkUpl10.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl10.TabIndex = 10
        Me.chkUpl10.Text = "10:00"
        Me.chkUpl10.UseVisualStyleBackColor = True
        '
        'chkUpl13
        '
        Me.chkUpl13.AutoSize = True
        Me.chkUpl13.Location = New System.Drawing.Point(232, 39)
        Me.chkUpl13.Name = "chkUpl13"
        Me.chkUpl13.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl13.TabIndex = 13
        Me.chkUpl13.Text = "13:00"
        Me.chkUpl13.UseVisualStyleBackColor = True
        '
        'chkUpl09
        '
        Me.chkUpl09.AutoSize = True
        Me.chkUpl09.Location = New System.Drawing.Point(124, 86)
        Me.chkUpl09.Name = "chkUpl09"
        Me.chkUpl09.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl09.TabIndex = 9
        Me.chkUpl09.Text = "09:00"
        Me.chkUpl09.UseVisualStyleBackColor = True
        '
        'chkUpl14
        '
        Me.chkUpl14.AutoSize = True
        Me.chkUpl14.Location = New System.Drawing.Point(232, 62)
        Me.chkUpl14.Name = "chkUpl14"
        Me.chkUpl14.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl14.TabIndex = 14
        Me.chkUpl14.Text = "14:00"
        Me.chkUpl14.UseVisualStyleBackColor = True
        '
        'chkUpl08
        '
        Me.chkUpl08.AutoSize = True
        Me.chkUpl08.Location = New System.Drawing.Point(124, 63)
        Me.chkUpl08.Name = "chkUpl08"
        Me.chkUpl08.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl08.TabIndex = 8
        Me.chkUpl08.Text = "08:00"
        Me.chkUpl08.UseVisualStyleBackColor = True
        '
        'chkUpl15
        '
        Me.chkUpl15.AutoSize = True
        Me.chkUpl15.Location = New System.Drawing.Point(232, 85)
        Me.chkUpl15.Name = "chkUpl15"
        Me.chkUpl15.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl15.TabIndex = 15
        Me.chkUpl15.Text = "15:00"
        Me.chkUpl15.UseVisualStyleBackColor = True
        '
        'chkUpl07
        '
        Me.chkUpl07.AutoSize = True
        Me.chkUpl07.Location = New System.Drawing.Point(124, 40)
        Me.chkUpl07.Name = "chkUpl07"
        Me.chkUpl07.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl07.TabIndex = 7
        Me.chkUpl07.Text = "07:00"
        Me.chkUpl07.UseVisualStyleBackColor = True
        '
        'chkUpl16
        '
        Me.chkUpl16.AutoSize = True
        Me.chkUpl16.Location = New System.Drawing.Point(232, 108)
        Me.chkUpl16.Name = "chkUpl16"
        Me.chkUpl16.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl16.TabIndex = 16
        Me.chkUpl16.Text = "16:00"
        Me.chkUpl16.UseVisualStyleBackColor = True
        '
        'chkUpl06
        '
        Me.chkUpl06.AutoSize = True
        Me.chkUpl06.Location = New System.Drawing.Point(124, 16)
        Me.chkUpl06.Name = "chkUpl06"
        Me.chkUpl06.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl06.TabIndex = 6
        Me.chkUpl06.Text = "06:00"
        Me.chkUpl06.UseVisualStyleBackColor = True
        '
        'chkUpl17
        '
        Me.chkUpl17.AutoSize = True
        Me.chkUpl17.Location = New System.Drawing.Point(232, 131)
        Me.chkUpl17.Name = "chkUpl17"
        Me.chkUpl17.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl17.TabIndex = 17
        Me.chkUpl17.Text = "17:00"
        Me.chkUpl17.UseVisualStyleBackColor = True
        '
        'chkUpl23
        '
        Me.chkUpl23.AutoSize = True
        Me.chkUpl23.Location = New System.Drawing.Point(342, 132)
        Me.chkUpl23.Name = "chkUpl23"
        Me.chkUpl23.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl23.TabIndex = 23
        Me.chkUpl23.Text = "23:00"
        Me.chkUpl23.UseVisualStyleBackColor = True
        '
        'chkUpl19
        '
        Me.chkUpl19.AutoSize = True
        Me.chkUpl19.Location = New System.Drawing.Point(342, 39)
        Me.chkUpl19.Name = "chkUpl19"
        Me.chkUpl19.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl19.TabIndex = 19
        Me.chkUpl19.Text = "19:00"
        Me.chkUpl19.UseVisualStyleBackColor = True
        '
        'chkUpl22
        '
        Me.chkUpl22.AutoSize = True
        Me.chkUpl22.Location = New System.Drawing.Point(342, 109)
        Me.chkUpl22.Name = "chkUpl22"
        Me.chkUpl22.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl22.TabIndex = 22
        Me.chkUpl22.Text = "22:00"
        Me.chkUpl22.UseVisualStyleBackColor = True
        '
        'chkUpl20
        '
        Me.chkUpl20.AutoSize = True
        Me.chkUpl20.Location = New System.Drawing.Point(342, 63)
        Me.chkUpl20.Name = "chkUpl20"
        Me.chkUpl20.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl20.TabIndex = 20
        Me.chkUpl20.Text = "20:00"
        Me.chkUpl20.UseVisualStyleBackColor = True
        '
        'chkUpl21
        '
        Me.chkUpl21.AutoSize = True
        Me.chkUpl21.Location = New System.Drawing.Point(342, 86)
        Me.chkUpl21.Name = "chkUpl21"
        Me.chkUpl21.Size = New System.Drawing.Size(53, 17)
        Me.chkUpl21.TabIndex = 21
        Me.chkUpl21.Text = "21:00"
        Me.chkUpl21.UseVisualStyleBackColor = True
        '
        'chkUplSat
        '
        Me.chkUplSat.AutoSize = True
        Me.chkUplSat.BackColor = System.Drawing.Color.Violet
        Me.chkUplSat.Location = New System.Drawing.Point(410, 45)
        Me.chkUplSat.Name = "chkUplSat"
        Me.chkUplSat.Size = New System.Drawing.Size(42, 17)
        Me.chkUplSat.TabIndex = 20
        Me.chkUplSat.Text = "Sat"
        Me.chkUplSat.UseVisualStyleBackColor = False
        '
        'chkUplFri
        '
        Me.chkUplFri.AutoSize = True
        Me.chkUplFri.BackColor = System.Drawing.Color.LightBlue
        Me.chkUplFri.Location = New System.Drawing.Point(365, 45)
        Me.chkUplFri.Name = "chkUplFri"
        Me.chkUplFri.Size = New System.Drawing.Size(37, 17)
        Me.chkUplFri.TabIndex = 19
        Me.chkUplFri.Text = "Fri"
        Me.chkUplFri.UseVisualStyleBackColor = False
        '
        'chkUplThu
        '
        Me.chkUplThu.AutoSize = True
        Me.chkUplThu.BackColor = System.Drawing.Color.Orange
        Me.chkUplThu.Location = New System.Drawing.Point(312, 45)
        Me.chkUplThu.Name = "chkUplThu"
        Me.chkUplThu.Size = New System.Drawing.Size(45, 17)
        Me.chkUplThu.TabIndex = 18
        Me.chkUplThu.Text = "Thu"
        Me.chkUplThu.UseVisualStyleBackColor = False
        '
        'chkUplWed
        '
        Me.chkUplWed.AutoSize = True
        Me.chkUplWed.BackColor = System.Drawing.Color.LightGreen
        Me.chkUplWed.Location = New System.Drawing.Point(255, 45)
        Me.chkUplWed.Name = "chkUplWed"
        Me.chkUplWed.Size = New System.Drawing.Size(49, 17)
        Me.chkUplWed.TabIndex = 17
        Me.chkUplWed.Text = "Wed"
        Me.chkUplWed.UseVisualStyleBackColor = False
        '
        'chkUplTue
        '
        Me.chkUplTue.AutoSize = True
        Me.chkUplTue.BackColor = System.Drawing.Color.Pink
        Me.chkUplTue.Location = New System.Drawing.Point(202, 45)
        Me.chkUplTue.Name = "chkUplTue"
        Me.chkUplTue.Size = New System.Drawing.Size(45, 17)
        Me.chkUplTue.TabIndex = 16
        Me.chkUplTue.Text = "Tue"
        Me.chkUplTue.UseVisualStyleBackColor = False
        '
        'chkUplMon
        '
        Me.chkUplMon.AutoSize = True
        Me.chkUplMon.BackColor = System.Drawing.Color.Yellow
        Me.chkUplMon.Location = New System.Drawing.Point(147, 45)
        Me.chkUplMon.Name = "chkUplMon"
        Me.chkUplMon.Size = New System.Drawing.Size(47, 17)
        Me.chkUplMon.TabIndex = 15
        Me.chkUplMon.Text = "Mon"
        Me.chkUplMon.UseVisualStyleBackColor = False
        '
        'chkUplSun
        '
        Me.chkUplSun.AutoSize = True
        Me.chkUplSun.BackColor = System.Drawing.Color.Red
        Me.chkUplSun.Location = New System.Drawing.Point(94, 45)
        Me.chkUplSun.Name = "chkUplSun"
        Me.chkUplSun.Size = New System.Drawing.Size(45, 17)
        Me.chkUplSun.TabIndex = 14
        Me.chkUplSun.Text = "Sun"
        Me.chkUplSun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUplSun.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(14, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(67, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Day of week"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Mode"
        '
        'UploadMode
        '
        Me.UploadMode.AutoCompleteCustomSource.AddRange(New String() {"Multi-Interval", "Appointment"})
        Me.UploadMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UploadMode.FormattingEnabled = True
        Me.UploadMode.Items.AddRange(New Object() {"Interval", "Appointment"})
        Me.UploadMode.Location = New System.Drawing.Point(54, 17)
        Me.UploadMode.Name = "UploadMode"
        Me.UploadMode.Size = New System.Drawing.Size(140, 21)
        Me.UploadMode.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(58, 314)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Total Interval"
        Me.Label13.Visible = False
        '
        'tmUplSamp6
        '
        Me.tmUplSamp6.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp6.Location = New System.Drawing.Point(226, 475)
        Me.tmUplSamp6.Name = "tmUplSamp6"
        Me.tmUplSamp6.ShowUpDown = True
        Me.tmUplSamp6.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp6.TabIndex = 59
        Me.tmUplSamp6.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(247, 332)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Stop Time (HH:MM)"
        Me.Label21.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(128, 332)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Start Time (HH:MM)"
        Me.Label20.Visible = False
        '
        'numTotalUpl
        '
        Me.numTotalUpl.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscUploadCtrl, "Upload_Total", True))
        Me.numTotalUpl.Location = New System.Drawing.Point(61, 330)
        Me.numTotalUpl.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numTotalUpl.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTotalUpl.Name = "numTotalUpl"
        Me.numTotalUpl.Size = New System.Drawing.Size(39, 20)
        Me.numTotalUpl.TabIndex = 33
        Me.numTotalUpl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTotalUpl.Visible = False
        '
        'tmUplStart1
        '
        Me.tmUplStart1.CustomFormat = "HH:mm"
        Me.tmUplStart1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart1.Location = New System.Drawing.Point(158, 361)
        Me.tmUplStart1.Name = "tmUplStart1"
        Me.tmUplStart1.ShowUpDown = True
        Me.tmUplStart1.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart1.TabIndex = 42
        Me.tmUplStart1.Visible = False
        '
        'tmUplSamp5
        '
        Me.tmUplSamp5.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp5.Location = New System.Drawing.Point(226, 452)
        Me.tmUplSamp5.Name = "tmUplSamp5"
        Me.tmUplSamp5.ShowUpDown = True
        Me.tmUplSamp5.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp5.TabIndex = 58
        Me.tmUplSamp5.Visible = False
        '
        'lbUpl1
        '
        Me.lbUpl1.AutoSize = True
        Me.lbUpl1.Location = New System.Drawing.Point(128, 363)
        Me.lbUpl1.Name = "lbUpl1"
        Me.lbUpl1.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl1.TabIndex = 27
        Me.lbUpl1.Text = "1"
        Me.lbUpl1.Visible = False
        '
        'tmUplSamp4
        '
        Me.tmUplSamp4.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp4.Location = New System.Drawing.Point(226, 429)
        Me.tmUplSamp4.Name = "tmUplSamp4"
        Me.tmUplSamp4.ShowUpDown = True
        Me.tmUplSamp4.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp4.TabIndex = 57
        Me.tmUplSamp4.Visible = False
        '
        'lbUpl2
        '
        Me.lbUpl2.AutoSize = True
        Me.lbUpl2.Location = New System.Drawing.Point(128, 386)
        Me.lbUpl2.Name = "lbUpl2"
        Me.lbUpl2.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl2.TabIndex = 28
        Me.lbUpl2.Text = "2"
        Me.lbUpl2.Visible = False
        '
        'tmUplStop6
        '
        Me.tmUplStop6.CustomFormat = "HH:mm"
        Me.tmUplStop6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop6.Location = New System.Drawing.Point(268, 475)
        Me.tmUplStop6.Name = "tmUplStop6"
        Me.tmUplStop6.ShowUpDown = True
        Me.tmUplStop6.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop6.TabIndex = 56
        Me.tmUplStop6.Visible = False
        '
        'lbUpl3
        '
        Me.lbUpl3.AutoSize = True
        Me.lbUpl3.Location = New System.Drawing.Point(128, 409)
        Me.lbUpl3.Name = "lbUpl3"
        Me.lbUpl3.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl3.TabIndex = 29
        Me.lbUpl3.Text = "3"
        Me.lbUpl3.Visible = False
        '
        'tmUplStop5
        '
        Me.tmUplStop5.CustomFormat = "HH:mm"
        Me.tmUplStop5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop5.Location = New System.Drawing.Point(268, 452)
        Me.tmUplStop5.Name = "tmUplStop5"
        Me.tmUplStop5.ShowUpDown = True
        Me.tmUplStop5.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop5.TabIndex = 55
        Me.tmUplStop5.Visible = False
        '
        'lbUpl4
        '
        Me.lbUpl4.AutoSize = True
        Me.lbUpl4.Location = New System.Drawing.Point(128, 433)
        Me.lbUpl4.Name = "lbUpl4"
        Me.lbUpl4.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl4.TabIndex = 30
        Me.lbUpl4.Text = "4"
        Me.lbUpl4.Visible = False
        '
        'tmUplStop4
        '
        Me.tmUplStop4.CustomFormat = "HH:mm"
        Me.tmUplStop4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop4.Location = New System.Drawing.Point(268, 429)
        Me.tmUplStop4.Name = "tmUplStop4"
        Me.tmUplStop4.ShowUpDown = True
        Me.tmUplStop4.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop4.TabIndex = 54
        Me.tmUplStop4.Visible = False
        '
        'lbUpl5
        '
        Me.lbUpl5.AutoSize = True
        Me.lbUpl5.Location = New System.Drawing.Point(128, 456)
        Me.lbUpl5.Name = "lbUpl5"
        Me.lbUpl5.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl5.TabIndex = 31
        Me.lbUpl5.Text = "5"
        Me.lbUpl5.Visible = False
        '
        'tmUplStart6
        '
        Me.tmUplStart6.CustomFormat = "HH:mm"
        Me.tmUplStart6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart6.Location = New System.Drawing.Point(158, 475)
        Me.tmUplStart6.Name = "tmUplStart6"
        Me.tmUplStart6.ShowUpDown = True
        Me.tmUplStart6.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart6.TabIndex = 53
        Me.tmUplStart6.Visible = False
        '
        'lbUpl6
        '
        Me.lbUpl6.AutoSize = True
        Me.lbUpl6.Location = New System.Drawing.Point(128, 479)
        Me.lbUpl6.Name = "lbUpl6"
        Me.lbUpl6.Size = New System.Drawing.Size(13, 13)
        Me.lbUpl6.TabIndex = 32
        Me.lbUpl6.Text = "6"
        Me.lbUpl6.Visible = False
        '
        'tmUplStart5
        '
        Me.tmUplStart5.CustomFormat = "HH:mm"
        Me.tmUplStart5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart5.Location = New System.Drawing.Point(158, 452)
        Me.tmUplStart5.Name = "tmUplStart5"
        Me.tmUplStart5.ShowUpDown = True
        Me.tmUplStart5.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart5.TabIndex = 52
        Me.tmUplStart5.Visible = False
        '
        'tmUplStart2
        '
        Me.tmUplStart2.CustomFormat = "HH:mm"
        Me.tmUplStart2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart2.Location = New System.Drawing.Point(158, 384)
        Me.tmUplStart2.Name = "tmUplStart2"
        Me.tmUplStart2.ShowUpDown = True
        Me.tmUplStart2.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart2.TabIndex = 43
        Me.tmUplStart2.Visible = False
        '
        'tmUplStart4
        '
        Me.tmUplStart4.CustomFormat = "HH:mm"
        Me.tmUplStart4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart4.Location = New System.Drawing.Point(158, 429)
        Me.tmUplStart4.Name = "tmUplStart4"
        Me.tmUplStart4.ShowUpDown = True
        Me.tmUplStart4.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart4.TabIndex = 51
        Me.tmUplStart4.Visible = False
        '
        'tmUplStart3
        '
        Me.tmUplStart3.CustomFormat = "HH:mm"
        Me.tmUplStart3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStart3.Location = New System.Drawing.Point(158, 407)
        Me.tmUplStart3.Name = "tmUplStart3"
        Me.tmUplStart3.ShowUpDown = True
        Me.tmUplStart3.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStart3.TabIndex = 44
        Me.tmUplStart3.Visible = False
        '
        'tmUplSamp3
        '
        Me.tmUplSamp3.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp3.Location = New System.Drawing.Point(226, 407)
        Me.tmUplSamp3.Name = "tmUplSamp3"
        Me.tmUplSamp3.ShowUpDown = True
        Me.tmUplSamp3.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp3.TabIndex = 50
        Me.tmUplSamp3.Visible = False
        '
        'tmUplStop1
        '
        Me.tmUplStop1.CustomFormat = "HH:mm"
        Me.tmUplStop1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop1.Location = New System.Drawing.Point(268, 361)
        Me.tmUplStop1.Name = "tmUplStop1"
        Me.tmUplStop1.ShowUpDown = True
        Me.tmUplStop1.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop1.TabIndex = 45
        Me.tmUplStop1.Visible = False
        '
        'tmUplSamp2
        '
        Me.tmUplSamp2.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp2.Location = New System.Drawing.Point(226, 384)
        Me.tmUplSamp2.Name = "tmUplSamp2"
        Me.tmUplSamp2.ShowUpDown = True
        Me.tmUplSamp2.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp2.TabIndex = 49
        Me.tmUplSamp2.Visible = False
        '
        'tmUplStop2
        '
        Me.tmUplStop2.CustomFormat = "HH:mm"
        Me.tmUplStop2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop2.Location = New System.Drawing.Point(268, 384)
        Me.tmUplStop2.Name = "tmUplStop2"
        Me.tmUplStop2.ShowUpDown = True
        Me.tmUplStop2.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop2.TabIndex = 46
        Me.tmUplStop2.Visible = False
        '
        'tmUplSamp1
        '
        Me.tmUplSamp1.CustomFormat = "HH:mm:ss"
        Me.tmUplSamp1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplSamp1.Location = New System.Drawing.Point(226, 361)
        Me.tmUplSamp1.Name = "tmUplSamp1"
        Me.tmUplSamp1.ShowUpDown = True
        Me.tmUplSamp1.Size = New System.Drawing.Size(36, 20)
        Me.tmUplSamp1.TabIndex = 48
        Me.tmUplSamp1.Visible = False
        '
        'tmUplStop3
        '
        Me.tmUplStop3.CustomFormat = "HH:mm"
        Me.tmUplStop3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmUplStop3.Location = New System.Drawing.Point(268, 407)
        Me.tmUplStop3.Name = "tmUplStop3"
        Me.tmUplStop3.ShowUpDown = True
        Me.tmUplStop3.Size = New System.Drawing.Size(55, 20)
        Me.tmUplStop3.TabIndex = 47
        Me.tmUplStop3.Visible = False
        '
        'NetworkTab
        '
        Me.NetworkTab.Controls.Add(Me.grpCommand)
        Me.NetworkTab.Controls.Add(Me.GroupBox4)
        Me.NetworkTab.Controls.Add(Me.GroupBox3)
        Me.NetworkTab.Location = New System.Drawing.Point(4, 22)
        Me.NetworkTab.Name = "NetworkTab"
        Me.NetworkTab.Padding = New System.Windows.Forms.Padding(3)
        Me.NetworkTab.Size = New System.Drawing.Size(527, 604)
        Me.NetworkTab.TabIndex = 0
        Me.NetworkTab.Text = "Network"
        Me.NetworkTab.UseVisualStyleBackColor = True
        '
        'grpCommand
        '
        Me.grpCommand.Controls.Add(Me.pnlCreate)
        Me.grpCommand.Controls.Add(Me.GroupBox5)
        Me.grpCommand.Controls.Add(Me.lbLogger)
        Me.grpCommand.Controls.Add(Me.lbTableName)
        Me.grpCommand.Controls.Add(Me.txtCmdResp)
        Me.grpCommand.Controls.Add(Me.btnStartCmd)
        Me.grpCommand.Controls.Add(Me.cbxCommand)
        Me.grpCommand.Controls.Add(Me.Label37)
        Me.grpCommand.Controls.Add(Me.chkRemain)
        Me.grpCommand.Location = New System.Drawing.Point(10, 243)
        Me.grpCommand.Name = "grpCommand"
        Me.grpCommand.Size = New System.Drawing.Size(511, 361)
        Me.grpCommand.TabIndex = 26
        Me.grpCommand.TabStop = False
        Me.grpCommand.Text = "Command"
        '
        'pnlCreate
        '
        Me.pnlCreate.Controls.Add(Me.radNewTab)
        Me.pnlCreate.Controls.Add(Me.chkBackup)
        Me.pnlCreate.Controls.Add(Me.radUseOld)
        Me.pnlCreate.Location = New System.Drawing.Point(9, 68)
        Me.pnlCreate.Name = "pnlCreate"
        Me.pnlCreate.Size = New System.Drawing.Size(326, 79)
        Me.pnlCreate.TabIndex = 25
        '
        'radNewTab
        '
        Me.radNewTab.AutoSize = True
        Me.radNewTab.Checked = True
        Me.radNewTab.Location = New System.Drawing.Point(16, 7)
        Me.radNewTab.Name = "radNewTab"
        Me.radNewTab.Size = New System.Drawing.Size(122, 17)
        Me.radNewTab.TabIndex = 0
        Me.radNewTab.TabStop = True
        Me.radNewTab.Text = "Create new log table"
        Me.radNewTab.UseVisualStyleBackColor = True
        '
        'chkBackup
        '
        Me.chkBackup.AutoSize = True
        Me.chkBackup.Location = New System.Drawing.Point(33, 30)
        Me.chkBackup.Name = "chkBackup"
        Me.chkBackup.Size = New System.Drawing.Size(254, 17)
        Me.chkBackup.TabIndex = 2
        Me.chkBackup.Text = "Backup old log table, If old log table has existed."
        Me.chkBackup.UseVisualStyleBackColor = True
        '
        'radUseOld
        '
        Me.radUseOld.AutoSize = True
        Me.radUseOld.Location = New System.Drawing.Point(16, 53)
        Me.radUseOld.Name = "radUseOld"
        Me.radUseOld.Size = New System.Drawing.Size(123, 17)
        Me.radUseOld.TabIndex = 1
        Me.radUseOld.TabStop = True
        Me.radUseOld.Text = "Use existed log table"
        Me.radUseOld.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.picModem)
        Me.GroupBox5.Controls.Add(Me.picStGPRS)
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.picStServ)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.picStUp)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 153)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(132, 184)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Turn On Modem"
        '
        'picModem
        '
        Me.picModem.Location = New System.Drawing.Point(8, 14)
        Me.picModem.Name = "picModem"
        Me.picModem.Size = New System.Drawing.Size(28, 27)
        Me.picModem.TabIndex = 24
        Me.picModem.TabStop = False
        '
        'picStGPRS
        '
        Me.picStGPRS.Location = New System.Drawing.Point(8, 54)
        Me.picStGPRS.Name = "picStGPRS"
        Me.picStGPRS.Size = New System.Drawing.Size(28, 28)
        Me.picStGPRS.TabIndex = 18
        Me.picStGPRS.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(37, 144)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(81, 13)
        Me.Label41.TabIndex = 23
        Me.Label41.Text = "Response Data"
        '
        'picStServ
        '
        Me.picStServ.Location = New System.Drawing.Point(8, 98)
        Me.picStServ.Name = "picStServ"
        Me.picStServ.Size = New System.Drawing.Size(28, 28)
        Me.picStServ.TabIndex = 19
        Me.picStServ.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(37, 104)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(81, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "Connect Server"
        '
        'picStUp
        '
        Me.picStUp.Location = New System.Drawing.Point(8, 138)
        Me.picStUp.Name = "picStUp"
        Me.picStUp.Size = New System.Drawing.Size(28, 28)
        Me.picStUp.TabIndex = 20
        Me.picStUp.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(37, 61)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 13)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "Connect GPRS"
        '
        'lbLogger
        '
        Me.lbLogger.AutoSize = True
        Me.lbLogger.Location = New System.Drawing.Point(6, 52)
        Me.lbLogger.Name = "lbLogger"
        Me.lbLogger.Size = New System.Drawing.Size(101, 13)
        Me.lbLogger.TabIndex = 16
        Me.lbLogger.Text = "Logger Table Name"
        '
        'lbTableName
        '
        Me.lbTableName.AutoSize = True
        Me.lbTableName.Location = New System.Drawing.Point(123, 52)
        Me.lbTableName.Name = "lbTableName"
        Me.lbTableName.Size = New System.Drawing.Size(131, 13)
        Me.lbTableName.TabIndex = 17
        Me.lbTableName.Text = "wsv_log_CL29_00000000"
        '
        'txtCmdResp
        '
        Me.txtCmdResp.Location = New System.Drawing.Point(147, 161)
        Me.txtCmdResp.Multiline = True
        Me.txtCmdResp.Name = "txtCmdResp"
        Me.txtCmdResp.ReadOnly = True
        Me.txtCmdResp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCmdResp.Size = New System.Drawing.Size(351, 176)
        Me.txtCmdResp.TabIndex = 10
        '
        'btnStartCmd
        '
        Me.btnStartCmd.Location = New System.Drawing.Point(384, 15)
        Me.btnStartCmd.Name = "btnStartCmd"
        Me.btnStartCmd.Size = New System.Drawing.Size(114, 23)
        Me.btnStartCmd.TabIndex = 17
        Me.btnStartCmd.Text = "Start Command"
        Me.btnStartCmd.UseVisualStyleBackColor = True
        '
        'cbxCommand
        '
        Me.cbxCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCommand.FormattingEnabled = True
        Me.cbxCommand.Items.AddRange(New Object() {"Create device ", "Edit device ", "Upload data"})
        Me.cbxCommand.Location = New System.Drawing.Point(91, 17)
        Me.cbxCommand.MaxDropDownItems = 10
        Me.cbxCommand.Name = "cbxCommand"
        Me.cbxCommand.Size = New System.Drawing.Size(221, 21)
        Me.cbxCommand.TabIndex = 9
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 22)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 16
        Me.Label37.Text = "Command"
        '
        'chkRemain
        '
        Me.chkRemain.AutoSize = True
        Me.chkRemain.Location = New System.Drawing.Point(24, 77)
        Me.chkRemain.Name = "chkRemain"
        Me.chkRemain.Size = New System.Drawing.Size(117, 17)
        Me.chkRemain.TabIndex = 26
        Me.chkRemain.Text = "Remain unsed tags"
        Me.chkRemain.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label36)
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
        Me.btnClrLog.Location = New System.Drawing.Point(21, 48)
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
        Me.btnRdSignal.Location = New System.Drawing.Point(405, 20)
        Me.btnRdSignal.Name = "btnRdSignal"
        Me.btnRdSignal.Size = New System.Drawing.Size(69, 24)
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
        Me.btnSvCsv.Location = New System.Drawing.Point(305, 16)
        Me.btnSvCsv.Name = "btnSvCsv"
        Me.btnSvCsv.Size = New System.Drawing.Size(69, 23)
        Me.btnSvCsv.TabIndex = 331
        Me.btnSvCsv.Text = "Save File"
        Me.btnSvCsv.UseVisualStyleBackColor = True
        '
        'btnClrRec
        '
        Me.btnClrRec.Location = New System.Drawing.Point(430, 16)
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
        Me.Label59.Location = New System.Drawing.Point(162, 21)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(51, 13)
        Me.Label59.TabIndex = 330
        Me.Label59.Text = "Maximum"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxRec
        '
        Me.txtMaxRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtMaxRec.Location = New System.Drawing.Point(219, 18)
        Me.txtMaxRec.Name = "txtMaxRec"
        Me.txtMaxRec.ReadOnly = True
        Me.txtMaxRec.Size = New System.Drawing.Size(60, 20)
        Me.txtMaxRec.TabIndex = 329
        Me.txtMaxRec.TabStop = False
        '
        'txtNumRec
        '
        Me.txtNumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtNumRec.Location = New System.Drawing.Point(64, 18)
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
        Me.Label57.Location = New System.Drawing.Point(14, 21)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(44, 13)
        Me.Label57.TabIndex = 327
        Me.Label57.Text = "Number"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.txtTotal2Value)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.txtTotal1Value)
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
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BackColor = System.Drawing.Color.Transparent
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label99.ForeColor = System.Drawing.Color.Blue
        Me.Label99.Location = New System.Drawing.Point(347, 48)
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
        Me.lbAi4Monitor.Location = New System.Drawing.Point(176, 48)
        Me.lbAi4Monitor.Name = "lbAi4Monitor"
        Me.lbAi4Monitor.Size = New System.Drawing.Size(76, 13)
        Me.lbAi4Monitor.TabIndex = 329
        Me.lbAi4Monitor.Text = "Analog Input 4"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Blue
        Me.Label94.Location = New System.Drawing.Point(176, 22)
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
        Me.Label52.Location = New System.Drawing.Point(8, 48)
    End Sub
End Class
