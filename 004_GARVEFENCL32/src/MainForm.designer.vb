Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure Is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do Not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.InputTab = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.txtSignalName = New System.Windows.Forms.TextBox()
        Me.chkSignalEn = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.txtBattName = New System.Windows.Forms.TextBox()
        Me.chkBattEn = New System.Windows.Forms.CheckBox()
        Me.gpbDi1Input = New System.Windows.Forms.GroupBox()
        Me.chkDi1Precision = New System.Windows.Forms.CheckBox()
        Me.grpTotal1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.txtTotalName1 = New System.Windows.Forms.TextBox()
        Me.chkTotal1En = New System.Windows.Forms.CheckBox()
        Me.txtDi1Off = New System.Windows.Forms.TextBox()
        Me.BscDigitalInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtDi1On = New System.Windows.Forms.TextBox()
        Me.lbDi1Off = New System.Windows.Forms.Label()
        Me.lbDi1On = New System.Windows.Forms.Label()
        Me.chkDi1 = New System.Windows.Forms.CheckBox()
        Me.numDi1Point = New System.Windows.Forms.NumericUpDown()
        Me.txtDi1Multiply = New System.Windows.Forms.TextBox()
        Me.lbDi1Point = New System.Windows.Forms.Label()
        Me.lbDi1Multiply = New System.Windows.Forms.Label()
        Me.txtDi1Unit = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.radDi1Status = New System.Windows.Forms.RadioButton()
        Me.radDi1Counter = New System.Windows.Forms.RadioButton()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtDi1Name = New System.Windows.Forms.TextBox()
        Me.gpbAi4Input = New System.Windows.Forms.GroupBox()
        Me.chkAi4 = New System.Windows.Forms.CheckBox()
        Me.numAi4Point = New System.Windows.Forms.NumericUpDown()
        Me.BscAnalogInfo4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label139 = New System.Windows.Forms.Label()
        Me.txtAi4Unit = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtAi4MinScal = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.txtAi4MaxScal = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtAi4Name = New System.Windows.Forms.TextBox()
        Me.gpbAi3Input = New System.Windows.Forms.GroupBox()
        Me.chkAi3 = New System.Windows.Forms.CheckBox()
        Me.numAi3Point = New System.Windows.Forms.NumericUpDown()
        Me.BscAnalogInfo3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label134 = New System.Windows.Forms.Label()
        Me.txtAi3Unit = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.txtAi3MinScal = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.txtAi3MaxScal = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txtAi3Name = New System.Windows.Forms.TextBox()
        Me.gpbDi2Input = New System.Windows.Forms.GroupBox()
        Me.chkDi2Precision = New System.Windows.Forms.CheckBox()
        Me.grpTotal2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.txtTotalName2 = New System.Windows.Forms.TextBox()
        Me.chkTotal2En = New System.Windows.Forms.CheckBox()
        Me.txtDi2Off = New System.Windows.Forms.TextBox()
        Me.BscDigitalInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtDi2On = New System.Windows.Forms.TextBox()
        Me.lbDi2Off = New System.Windows.Forms.Label()
        Me.lbDi2On = New System.Windows.Forms.Label()
        Me.chkDi2 = New System.Windows.Forms.CheckBox()
        Me.numDi2Point = New System.Windows.Forms.NumericUpDown()
        Me.txtDi2Multiply = New System.Windows.Forms.TextBox()
        Me.lbDi2Point = New System.Windows.Forms.Label()
        Me.lbDi2Multiply = New System.Windows.Forms.Label()
        Me.txtDi2Unit = New System.Windows.Forms.TextBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.radDi2Status = New System.Windows.Forms.RadioButton()
        Me.radDi2Counter = New System.Windows.Forms.RadioButton()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtDi2Name = New System.Windows.Forms.TextBox()
        Me.gpbAi2Input = New System.Windows.Forms.GroupBox()
        Me.chkAi2 = New System.Windows.Forms.CheckBox()
        Me.numAi2Point = New System.Windows.Forms.NumericUpDown()
        Me.BscAnalogInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label130 = New System.Windows.Forms.Label()
        Me.txtAi2Unit = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtAi2MinScal = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txtAi2MaxScal = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtAi2Name = New System.Windows.Forms.TextBox()
        Me.gpbAi1Input = New System.Windows.Forms.GroupBox()
        Me.chkAi1 = New System.Windows.Forms.CheckBox()
        Me.numAi1Point = New System.Windows.Forms.NumericUpDown()
        Me.BscAnalogInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtAi1Unit = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtAi1MinScal = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtAi1MaxScal = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtAi1Name = New System.Windows.Forms.TextBox()
        Me.RecordTab = New System.Windows.Forms.TabPage()
        Me.picBoxRec = New System.Windows.Forms.PictureBox()
        Me.RecordBox = New System.Windows.Forms.GroupBox()
        Me.RecAppBox = New System.Windows.Forms.GroupBox()
        Me.tabRec = New System.Windows.Forms.TabControl()
        Me.tabRecMul = New System.Windows.Forms.TabPage()
        Me.cmbRecAvg6 = New System.Windows.Forms.ComboBox()
        Me.cmbRecAvg5 = New System.Windows.Forms.ComboBox()
        Me.cmbRecAvg4 = New System.Windows.Forms.ComboBox()
        Me.cmbRecAvg3 = New System.Windows.Forms.ComboBox()
        Me.cmbRecAvg2 = New System.Windows.Forms.ComboBox()
        Me.cmbRecAvg1 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbRecItv6 = New System.Windows.Forms.ComboBox()
        Me.cmbRecItv3 = New System.Windows.Forms.ComboBox()
        Me.cmbRecItv5 = New System.Windows.Forms.ComboBox()
        Me.cmbRecItv4 = New System.Windows.Forms.ComboBox()
        Me.cmbRecItv2 = New System.Windows.Forms.ComboBox()
        Me.cmbRecItv1 = New System.Windows.Forms.ComboBox()
        Me.tmRecStop6 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStop5 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStop4 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart6 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart5 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart4 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStop3 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart3 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStop2 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart2 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStop1 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecStart1 = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.numTotalRec = New System.Windows.Forms.NumericUpDown()
        Me.BscRecordCtrl = New System.Windows.Forms.BindingSource(Me.components)
        Me.lbRec6 = New System.Windows.Forms.Label()
        Me.lbRec5 = New System.Windows.Forms.Label()
        Me.lbRec4 = New System.Windows.Forms.Label()
        Me.lbRec3 = New System.Windows.Forms.Label()
        Me.lbRec2 = New System.Windows.Forms.Label()
        Me.lbRec1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabRecApp = New System.Windows.Forms.TabPage()
        Me.chkRec18 = New System.Windows.Forms.CheckBox()
        Me.chkRec00 = New System.Windows.Forms.CheckBox()
        Me.chkRec01 = New System.Windows.Forms.CheckBox()
        Me.chkRec02 = New System.Windows.Forms.CheckBox()
        Me.chkRec03 = New System.Windows.Forms.CheckBox()
        Me.chkRec04 = New System.Windows.Forms.CheckBox()
        Me.chkRec05 = New System.Windows.Forms.CheckBox()
        Me.chkRec11 = New System.Windows.Forms.CheckBox()
        Me.chkRec12 = New System.Windows.Forms.CheckBox()
        Me.chkRec10 = New System.Windows.Forms.CheckBox()
        Me.chkRec13 = New System.Windows.Forms.CheckBox()
        Me.chkRec09 = New System.Windows.Forms.CheckBox()
        Me.chkRec14 = New System.Windows.Forms.CheckBox()
        Me.chkRec08 = New System.Windows.Forms.CheckBox()
        Me.chkRec15 = New System.Windows.Forms.CheckBox()
        Me.chkRec07 = New System.Windows.Forms.CheckBox()
        Me.chkRec16 = New System.Windows.Forms.CheckBox()
        Me.chkRec06 = New System.Windows.Forms.CheckBox()
        Me.chkRec17 = New System.Windows.Forms.CheckBox()
        Me.chkRec23 = New System.Windows.Forms.CheckBox()
        Me.chkRec19 = New System.Windows.Forms.CheckBox()
        Me.chkRec22 = New System.Windows.Forms.CheckBox()
        Me.chkRec20 = New System.Windows.Forms.CheckBox()
        Me.chkRec21 = New System.Windows.Forms.CheckBox()
        Me.chkRecSat = New System.Windows.Forms.CheckBox()
        Me.chkRecFri = New System.Windows.Forms.CheckBox()
        Me.chkRecThu = New System.Windows.Forms.CheckBox()
        Me.chkRecWed = New System.Windows.Forms.CheckBox()
        Me.chkRecTue = New System.Windows.Forms.CheckBox()
        Me.chkRecMon = New System.Windows.Forms.CheckBox()
        Me.chkRecSun = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RecordMode = New System.Windows.Forms.ComboBox()
        Me.tmRecSamp1 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecSamp2 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecSamp3 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecSamp4 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecSamp5 = New System.Windows.Forms.DateTimePicker()
        Me.tmRecSamp6 = New System.Windows.Forms.DateTimePicker()
        Me.UploadTab = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UplAppBox = New System.Windows.Forms.GroupBox()
        Me.tabUpl = New System.Windows.Forms.TabControl()
        Me.tabUplMul = New System.Windows.Forms.TabPage()
        Me.cmbUplItv = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tabUplApp = New System.Windows.Forms.TabPage()
        Me.chkUpl18 = New System.Windows.Forms.CheckBox()
        Me.chkUpl00 = New System.Windows.Forms.CheckBox()
        Me.chkUpl01 = New System.Windows.Forms.CheckBox()
        Me.chkUpl02 = New System.Windows.Forms.CheckBox()
        Me.chkUpl03 = New System.Windows.Forms.CheckBox()
        Me.chkUpl04 = New System.Windows.Forms.CheckBox()
        Me.chkUpl05 = New System.Windows.Forms.CheckBox()
        Me.chkUpl11 = New System.Windows.Forms.CheckBox()
        Me.chkUpl12 = New System.Windows.Forms.CheckBox()
        Me.chkUpl10 = New System.Windows.Forms.CheckBox()
        Me.chkUpl13 = New System.Windows.Forms.CheckBox()
        Me.chkUpl09 = New System.Windows.Forms.CheckBox()
        Me.chkUpl14 = New System.Windows.Forms.CheckBox()
        Me.chkUpl08 = New System.Windows.Forms.CheckBox()
        Me.chkUpl15 = New System.Windows.Forms.CheckBox()
        Me.chkUpl07 = New System.Windows.Forms.CheckBox()
        Me.chkUpl16 = New System.Windows.Forms.CheckBox()
        Me.chkUpl06 = New System.Windows.Forms.CheckBox()
        Me.chkUpl17 = New System.Windows.Forms.CheckBox()
        Me.chkUpl23 = New System.Windows.Forms.CheckBox()
        Me.chkUpl19 = New System.Windows.Forms.CheckBox()
        Me.chkUpl22 = New System.Windows.Forms.CheckBox()
        Me.chkUpl20 = New System.Windows.Forms.CheckBox()
        Me.chkUpl21 = New System.Windows.Forms.CheckBox()
        Me.chkUplSat = New System.Windows.Forms.CheckBox()
        Me.chkUplFri = New System.Windows.Forms.CheckBox()
        Me.chkUplThu = New System.Windows.Forms.CheckBox()
        Me.chkUplWed = New System.Windows.Forms.CheckBox()
        Me.chkUplTue = New System.Windows.Forms.CheckBox()
        Me.chkUplMon = New System.Windows.Forms.CheckBox()
        Me.chkUplSun = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.UploadMode = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tmUplSamp6 = New System.Windows.Forms.DateTimePicker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.numTotalUpl = New System.Windows.Forms.NumericUpDown()
        Me.BscUploadCtrl = New System.Windows.Forms.BindingSource(Me.components)
        Me.tmUplStart1 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplSamp5 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl1 = New System.Windows.Forms.Label()
        Me.tmUplSamp4 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl2 = New System.Windows.Forms.Label()
        Me.tmUplStop6 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl3 = New System.Windows.Forms.Label()
        Me.tmUplStop5 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl4 = New System.Windows.Forms.Label()
        Me.tmUplStop4 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl5 = New System.Windows.Forms.Label()
        Me.tmUplStart6 = New System.Windows.Forms.DateTimePicker()
        Me.lbUpl6 = New System.Windows.Forms.Label()
        Me.tmUplStart5 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStart2 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStart4 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStart3 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplSamp3 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStop1 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplSamp2 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStop2 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplSamp1 = New System.Windows.Forms.DateTimePicker()
        Me.tmUplStop3 = New System.Windows.Forms.DateTimePicker()
        Me.NetworkTab = New System.Windows.Forms.TabPage()
        Me.grpCommand = New System.Windows.Forms.GroupBox()
        Me.pnlCreate = New System.Windows.Forms.Panel()
        Me.radNewTab = New System.Windows.Forms.RadioButton()
        Me.chkBackup = New System.Windows.Forms.CheckBox()
        Me.radUseOld = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.picModem = New System.Windows.Forms.PictureBox()
        Me.picStGPRS = New System.Windows.Forms.PictureBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.picStServ = New System.Windows.Forms.PictureBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.picStUp = New System.Windows.Forms.PictureBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lbLogger = New System.Windows.Forms.Label()
        Me.lbTableName = New System.Windows.Forms.Label()
        Me.txtCmdResp = New System.Windows.Forms.TextBox()
        Me.btnStartCmd = New System.Windows.Forms.Button()
        Me.cbxCommand = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.chkRemain = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtTableName = New System.Windows.Forms.TextBox()
        Me.BscNetworkInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtGroupKey = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.numPort = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.MonitorTab = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.btnClrLog = New System.Windows.Forms.Button()
        Me.btnRdLog = New System.Windows.Forms.Button()
        Me.txtLogger = New System.Windows.Forms.TextBox()
        Me.grpModem = New System.Windows.Forms.GroupBox()
        Me.btnRdSignal = New System.Windows.Forms.Button()
        Me.txtRegist = New System.Windows.Forms.TextBox()
        Me.txtSignal = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnSvCsv = New System.Windows.Forms.Button()
        Me.btnClrRec = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtMaxRec = New System.Windows.Forms.TextBox()
        Me.txtNumRec = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.BscSystemInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.txtBattVal = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtModName = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTotal2Value = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTotal1Value = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.lbAi4Monitor = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtDi2Value = New System.Windows.Forms.TextBox()
        Me.txtDi1Value = New System.Windows.Forms.TextBox()
        Me.txtAi4Value = New System.Windows.Forms.TextBox()
        Me.txtAi3Value = New System.Windows.Forms.TextBox()
        Me.txtAi2Value = New System.Windows.Forms.TextBox()
        Me.txtAi1Value = New System.Windows.Forms.TextBox()
        Me.CalibrateTab = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnSvRtc = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFreq = New System.Windows.Forms.TextBox()
        Me.txtCalRtc = New System.Windows.Forms.TextBox()
        Me.btnCalRtc = New System.Windows.Forms.Button()
        Me.btnRdCalRtc = New System.Windows.Forms.Button()
        Me.btnGenClk = New System.Windows.Forms.Button()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtWrSerial = New System.Windows.Forms.TextBox()
        Me.btnAccess = New System.Windows.Forms.Button()
        Me.grpCal = New System.Windows.Forms.GroupBox()
        Me.grpAiType = New System.Windows.Forms.GroupBox()
        Me.btnSetType = New System.Windows.Forms.Button()
        Me.btnGetType = New System.Windows.Forms.Button()
        Me.cbxAiType = New System.Windows.Forms.ComboBox()
        Me.btnSvFlsh = New System.Windows.Forms.Button()
        Me.grpPressure = New System.Windows.Forms.GroupBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txtZeroPresur = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtSpanPresur = New System.Windows.Forms.TextBox()
        Me.btnRdMinVolt = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btnCalPresur = New System.Windows.Forms.Button()
        Me.txtMinVolt = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.btnRdMaxVolt = New System.Windows.Forms.Button()
        Me.txtMaxVolt = New System.Windows.Forms.TextBox()
        Me.btnRdAllCal = New System.Windows.Forms.Button()
        Me.grpCurrVolt = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMinVal = New System.Windows.Forms.TextBox()
        Me.txtMaxVal = New System.Windows.Forms.TextBox()
        Me.btnRdMinRaw = New System.Windows.Forms.Button()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.btnCalZeSp = New System.Windows.Forms.Button()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSpan2V = New System.Windows.Forms.TextBox()
        Me.txtMinRaw = New System.Windows.Forms.TextBox()
        Me.txtZero100mV = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtSpan1V = New System.Windows.Forms.TextBox()
        Me.cbxGain = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnRdMaxRaw = New System.Windows.Forms.Button()
        Me.txtSpan500mV = New System.Windows.Forms.TextBox()
        Me.txtMaxRaw = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtZero2V = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtZero1V = New System.Windows.Forms.TextBox()
        Me.txtSpan100mV = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtZero500mV = New System.Windows.Forms.TextBox()
        Me.numChannel = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnWrSerial = New System.Windows.Forms.Button()
        Me.BscUploadITV = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRecordITV1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.tlsControl = New System.Windows.Forms.ToolStrip()
        Me.tsBtnRead = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnWrite = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnImport = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnRemote = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnRTC = New System.Windows.Forms.ToolStripButton()
        Me.imgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.svRec = New System.Windows.Forms.SaveFileDialog()
        Me.opnRec = New System.Windows.Forms.OpenFileDialog()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnMainFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnMainTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRemote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnModem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnAiComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TotalizerDataTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnMainHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.tlsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrShowSt = New System.Windows.Forms.Timer(Me.components)
        Me.BscRecordITV2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRecordITV3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRecordITV4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRecordITV5 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscRecordITV6 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscAiCalInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscCalibrateInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscCalibrateInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscCalibrateInfo3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscCalibrateInfo4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscTagInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabMain.SuspendLayout()
        Me.InputTab.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.gpbDi1Input.SuspendLayout()
        Me.grpTotal1.SuspendLayout()
        CType(Me.BscDigitalInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDi1Point, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAi4Input.SuspendLayout()
        CType(Me.numAi4Point, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAi3Input.SuspendLayout()
        CType(Me.numAi3Point, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDi2Input.SuspendLayout()
        Me.grpTotal2.SuspendLayout()
        CType(Me.BscDigitalInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDi2Point, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAi2Input.SuspendLayout()
        CType(Me.numAi2Point, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAi1Input.SuspendLayout()
        CType(Me.numAi1Point, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RecordTab.SuspendLayout()
        CType(Me.picBoxRec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RecordBox.SuspendLayout()
        Me.RecAppBox.SuspendLayout()
        Me.tabRec.SuspendLayout()
        Me.tabRecMul.SuspendLayout()
        CType(Me.numTotalRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRecApp.SuspendLayout()
        Me.UploadTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.UplAppBox.SuspendLayout()
        Me.tabUpl.SuspendLayout()
        Me.tabUplMul.SuspendLayout()
        Me.tabUplApp.SuspendLayout()
        CType(Me.numTotalUpl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscUploadCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NetworkTab.SuspendLayout()
        Me.grpCommand.SuspendLayout()
        Me.pnlCreate.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.picModem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStGPRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStServ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MonitorTab.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.grpModem.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.CalibrateTab.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpCal.SuspendLayout()
        Me.grpAiType.SuspendLayout()
        Me.grpPressure.SuspendLayout()
        Me.grpCurrVolt.SuspendLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscUploadITV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordITV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlsControl.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.statusStrip.SuspendLayout()
        CType(Me.BscRecordITV2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordITV3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordITV4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordITV5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscRecordITV6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAiCalInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscCalibrateInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscCalibrateInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscCalibrateInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscCalibrateInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscTagInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.InputTab)
        Me.tabMain.Controls.Add(Me.RecordTab)
        Me.tabMain.Controls.Add(Me.UploadTab)
        Me.tabMain.Controls.Add(Me.NetworkTab)
        Me.tabMain.Controls.Add(Me.MonitorTab)
        Me.tabMain.Controls.Add(Me.CalibrateTab)
        Me.tabMain.Location = New System.Drawing.Point(1, 56)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(535, 630)
        Me.tabMain.TabIndex = 0
        '
        'InputTab
        '
        Me.InputTab.Controls.Add(Me.GroupBox9)
        Me.InputTab.Controls.Add(Me.gpbDi1Input)
        Me.InputTab.Controls.Add(Me.gpbAi4Input)
        Me.InputTab.Controls.Add(Me.gpbAi3Input)
        Me.InputTab.Controls.Add(Me.gpbDi2Input)
        Me.InputTab.Controls.Add(Me.gpbAi2Input)
        Me.InputTab.Controls.Add(Me.gpbAi1Input)
        Me.InputTab.Location = New System.Drawing.Point(4, 22)
        Me.InputTab.Name = "InputTab"
        Me.InputTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InputTab.Size = New System.Drawing.Size(527, 604)
        Me.InputTab.TabIndex = 1
        Me.InputTab.Text = "Input"
        Me.InputTab.UseVisualStyleBackColor = True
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
        Me.gpbDi1Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbDi1Input.Controls.Add(Me.chkDi1Precision)
        Me.gpbDi1Input.Controls.Add(Me.grpTotal1)
        Me.gpbDi1Input.Controls.Add(Me.txtDi1Off)
        Me.gpbDi1Input.Controls.Add(Me.txtDi1On)
        Me.gpbDi1Input.Controls.Add(Me.lbDi1Off)
        Me.gpbDi1Input.Controls.Add(Me.lbDi1On)
        Me.gpbDi1Input.Controls.Add(Me.chkDi1)
        Me.gpbDi1Input.Controls.Add(Me.numDi1Point)
        Me.gpbDi1Input.Controls.Add(Me.txtDi1Multiply)
        Me.gpbDi1Input.Controls.Add(Me.lbDi1Point)
        Me.gpbDi1Input.Controls.Add(Me.lbDi1Multiply)
        Me.gpbDi1Input.Controls.Add(Me.txtDi1Unit)
        Me.gpbDi1Input.Controls.Add(Me.Label140)
        Me.gpbDi1Input.Controls.Add(Me.radDi1Status)
        Me.gpbDi1Input.Controls.Add(Me.radDi1Counter)
        Me.gpbDi1Input.Controls.Add(Me.Label42)
        Me.gpbDi1Input.Controls.Add(Me.Label43)
        Me.gpbDi1Input.Controls.Add(Me.txtDi1Name)
        Me.gpbDi1Input.ForeColor = System.Drawing.Color.Black
        Me.gpbDi1Input.Location = New System.Drawing.Point(8, 305)
        Me.gpbDi1Input.Name = "gpbDi1Input"
        Me.gpbDi1Input.Size = New System.Drawing.Size(247, 213)
        Me.gpbDi1Input.TabIndex = 16
        Me.gpbDi1Input.TabStop = False
        Me.gpbDi1Input.Text = "DI1"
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
        'txtDi1Off
        '
        Me.txtDi1Off.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo1, "Message_Off", True))
        Me.txtDi1Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Off.Location = New System.Drawing.Point(92, 138)
        Me.txtDi1Off.MaxLength = 15
        Me.txtDi1Off.Name = "txtDi1Off"
        Me.txtDi1Off.Size = New System.Drawing.Size(135, 20)
        Me.txtDi1Off.TabIndex = 275
        '
        'txtDi1On
        '
        Me.txtDi1On.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo1, "Message_On", True))
        Me.txtDi1On.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1On.Location = New System.Drawing.Point(92, 113)
        Me.txtDi1On.MaxLength = 15
        Me.txtDi1On.Name = "txtDi1On"
        Me.txtDi1On.Size = New System.Drawing.Size(135, 20)
        Me.txtDi1On.TabIndex = 274
        '
        'lbDi1Off
        '
        Me.lbDi1Off.AutoSize = True
        Me.lbDi1Off.ForeColor = System.Drawing.Color.Black
        Me.lbDi1Off.Location = New System.Drawing.Point(30, 141)
        Me.lbDi1Off.Name = "lbDi1Off"
        Me.lbDi1Off.Size = New System.Drawing.Size(50, 13)
        Me.lbDi1Off.TabIndex = 273
        Me.lbDi1Off.Text = "Off Label"
        '
        'lbDi1On
        '
        Me.lbDi1On.AutoSize = True
        Me.lbDi1On.ForeColor = System.Drawing.Color.Black
        Me.lbDi1On.Location = New System.Drawing.Point(30, 115)
        Me.lbDi1On.Name = "lbDi1On"
        Me.lbDi1On.Size = New System.Drawing.Size(50, 13)
        Me.lbDi1On.TabIndex = 272
        Me.lbDi1On.Text = "On Label"
        '
        'chkDi1
        '
        Me.chkDi1.AutoSize = True
        Me.chkDi1.Location = New System.Drawing.Point(33, 19)
        Me.chkDi1.Name = "chkDi1"
        Me.chkDi1.Size = New System.Drawing.Size(59, 17)
        Me.chkDi1.TabIndex = 271
        Me.chkDi1.Text = "Enable"
        Me.chkDi1.UseVisualStyleBackColor = True
        '
        'numDi1Point
        '
        Me.numDi1Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscDigitalInfo1, "Point", True))
        Me.numDi1Point.Location = New System.Drawing.Point(186, 113)
        Me.numDi1Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numDi1Point.Name = "numDi1Point"
        Me.numDi1Point.Size = New System.Drawing.Size(41, 20)
        Me.numDi1Point.TabIndex = 253
        '
        'txtDi1Multiply
        '
        Me.txtDi1Multiply.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo1, "Multiply", True))
        Me.txtDi1Multiply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Multiply.Location = New System.Drawing.Point(92, 113)
        Me.txtDi1Multiply.MaxLength = 12
        Me.txtDi1Multiply.Name = "txtDi1Multiply"
        Me.txtDi1Multiply.Size = New System.Drawing.Size(41, 20)
        Me.txtDi1Multiply.TabIndex = 252
        '
        'lbDi1Point
        '
        Me.lbDi1Point.AutoSize = True
        Me.lbDi1Point.ForeColor = System.Drawing.Color.Black
        Me.lbDi1Point.Location = New System.Drawing.Point(145, 115)
        Me.lbDi1Point.Name = "lbDi1Point"
        Me.lbDi1Point.Size = New System.Drawing.Size(31, 13)
        Me.lbDi1Point.TabIndex = 251
        Me.lbDi1Point.Text = "Point"
        '
        'lbDi1Multiply
        '
        Me.lbDi1Multiply.AutoSize = True
        Me.lbDi1Multiply.ForeColor = System.Drawing.Color.Black
        Me.lbDi1Multiply.Location = New System.Drawing.Point(30, 115)
        Me.lbDi1Multiply.Name = "lbDi1Multiply"
        Me.lbDi1Multiply.Size = New System.Drawing.Size(42, 13)
        Me.lbDi1Multiply.TabIndex = 250
        Me.lbDi1Multiply.Text = "Multiply"
        '
        'txtDi1Unit
        '
        Me.txtDi1Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo1, "Unit", True))
        Me.txtDi1Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Unit.Location = New System.Drawing.Point(92, 89)
        Me.txtDi1Unit.MaxLength = 11
        Me.txtDi1Unit.Name = "txtDi1Unit"
        Me.txtDi1Unit.Size = New System.Drawing.Size(135, 20)
        Me.txtDi1Unit.TabIndex = 249
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.ForeColor = System.Drawing.Color.Black
        Me.Label140.Location = New System.Drawing.Point(30, 92)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(26, 13)
        Me.Label140.TabIndex = 248
        Me.Label140.Text = "Unit"
        '
        'radDi1Status
        '
        Me.radDi1Status.AutoSize = True
        Me.radDi1Status.Location = New System.Drawing.Point(172, 43)
        Me.radDi1Status.Name = "radDi1Status"
        Me.radDi1Status.Size = New System.Drawing.Size(55, 17)
        Me.radDi1Status.TabIndex = 1
        Me.radDi1Status.Text = "Status"
        Me.radDi1Status.UseVisualStyleBackColor = True
        '
        'radDi1Counter
        '
        Me.radDi1Counter.AutoSize = True
        Me.radDi1Counter.Checked = True
        Me.radDi1Counter.Location = New System.Drawing.Point(94, 43)
        Me.radDi1Counter.Name = "radDi1Counter"
        Me.radDi1Counter.Size = New System.Drawing.Size(62, 17)
        Me.radDi1Counter.TabIndex = 0
        Me.radDi1Counter.TabStop = True
        Me.radDi1Counter.Text = "Counter"
        Me.radDi1Counter.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(30, 46)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(31, 13)
        Me.Label42.TabIndex = 246
        Me.Label42.Text = "Type"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(30, 69)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(35, 13)
        Me.Label43.TabIndex = 247
        Me.Label43.Text = "Name"
        '
        'txtDi1Name
        '
        Me.txtDi1Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscDigitalInfo1, "Name", True))
        Me.txtDi1Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtDi1Name.Location = New System.Drawing.Point(92, 66)
        Me.txtDi1Name.MaxLength = 15
        Me.txtDi1Name.Name = "txtDi1Name"
        Me.txtDi1Name.Size = New System.Drawing.Size(135, 20)
        Me.txtDi1Name.TabIndex = 2
        '
        'gpbAi4Input
        '
        Me.gpbAi4Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbAi4Input.Controls.Add(Me.chkAi4)
        Me.gpbAi4Input.Controls.Add(Me.numAi4Point)
        Me.gpbAi4Input.Controls.Add(Me.Label139)
        Me.gpbAi4Input.Controls.Add(Me.txtAi4Unit)
        Me.gpbAi4Input.Controls.Add(Me.Label70)
        Me.gpbAi4Input.Controls.Add(Me.Label92)
        Me.gpbAi4Input.Controls.Add(Me.txtAi4MinScal)
        Me.gpbAi4Input.Controls.Add(Me.Label93)
        Me.gpbAi4Input.Controls.Add(Me.txtAi4MaxScal)
        Me.gpbAi4Input.Controls.Add(Me.Label72)
        Me.gpbAi4Input.Controls.Add(Me.txtAi4Name)
        Me.gpbAi4Input.ForeColor = System.Drawing.Color.Black
        Me.gpbAi4Input.Location = New System.Drawing.Point(272, 155)
        Me.gpbAi4Input.Name = "gpbAi4Input"
        Me.gpbAi4Input.Size = New System.Drawing.Size(247, 139)
        Me.gpbAi4Input.TabIndex = 15
        Me.gpbAi4Input.TabStop = False
        Me.gpbAi4Input.Text = "Pressure"
        '
        'chkAi4
        '
        Me.chkAi4.AutoSize = True
        Me.chkAi4.Location = New System.Drawing.Point(33, 19)
        Me.chkAi4.Name = "chkAi4"
        Me.chkAi4.Size = New System.Drawing.Size(59, 17)
        Me.chkAi4.TabIndex = 270
        Me.chkAi4.Text = "Enable"
        Me.chkAi4.UseVisualStyleBackColor = True
        '
        'numAi4Point
        '
        Me.numAi4Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscAnalogInfo4, "Point", True))
        Me.numAi4Point.Location = New System.Drawing.Point(186, 89)
        Me.numAi4Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numAi4Point.Name = "numAi4Point"
        Me.numAi4Point.Size = New System.Drawing.Size(41, 20)
        Me.numAi4Point.TabIndex = 269
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.ForeColor = System.Drawing.Color.Black
        Me.Label139.Location = New System.Drawing.Point(145, 92)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(31, 13)
        Me.Label139.TabIndex = 268
        Me.Label139.Text = "Point"
        '
        'txtAi4Unit
        '
        Me.txtAi4Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo4, "Unit", True))
        Me.txtAi4Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi4Unit.Location = New System.Drawing.Point(93, 66)
        Me.txtAi4Unit.MaxLength = 11
        Me.txtAi4Unit.Name = "txtAi4Unit"
        Me.txtAi4Unit.Size = New System.Drawing.Size(134, 20)
        Me.txtAi4Unit.TabIndex = 267
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(30, 69)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(26, 13)
        Me.Label70.TabIndex = 266
        Me.Label70.Text = "Unit"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.ForeColor = System.Drawing.Color.Black
        Me.Label92.Location = New System.Drawing.Point(30, 115)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(54, 13)
        Me.Label92.TabIndex = 265
        Me.Label92.Text = "Min Scale"
        '
        'txtAi4MinScal
        '
        Me.txtAi4MinScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo4, "Minimum_Output", True))
        Me.txtAi4MinScal.Location = New System.Drawing.Point(93, 112)
        Me.txtAi4MinScal.MaxLength = 5
        Me.txtAi4MinScal.Name = "txtAi4MinScal"
        Me.txtAi4MinScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi4MinScal.TabIndex = 3
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.ForeColor = System.Drawing.Color.Black
        Me.Label93.Location = New System.Drawing.Point(30, 92)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(57, 13)
        Me.Label93.TabIndex = 263
        Me.Label93.Text = "Max Scale"
        '
        'txtAi4MaxScal
        '
        Me.txtAi4MaxScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo4, "Maximum_Output", True))
        Me.txtAi4MaxScal.Location = New System.Drawing.Point(93, 89)
        Me.txtAi4MaxScal.MaxLength = 5
        Me.txtAi4MaxScal.Name = "txtAi4MaxScal"
        Me.txtAi4MaxScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi4MaxScal.TabIndex = 2
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.ForeColor = System.Drawing.Color.Black
        Me.Label72.Location = New System.Drawing.Point(30, 46)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(35, 13)
        Me.Label72.TabIndex = 247
        Me.Label72.Text = "Name"
        '
        'txtAi4Name
        '
        Me.txtAi4Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo4, "Name", True))
        Me.txtAi4Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi4Name.Location = New System.Drawing.Point(93, 43)
        Me.txtAi4Name.MaxLength = 15
        Me.txtAi4Name.Name = "txtAi4Name"
        Me.txtAi4Name.Size = New System.Drawing.Size(134, 20)
        Me.txtAi4Name.TabIndex = 1
        '
        'gpbAi3Input
        '
        Me.gpbAi3Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbAi3Input.Controls.Add(Me.chkAi3)
        Me.gpbAi3Input.Controls.Add(Me.numAi3Point)
        Me.gpbAi3Input.Controls.Add(Me.Label134)
        Me.gpbAi3Input.Controls.Add(Me.txtAi3Unit)
        Me.gpbAi3Input.Controls.Add(Me.Label73)
        Me.gpbAi3Input.Controls.Add(Me.Label86)
        Me.gpbAi3Input.Controls.Add(Me.txtAi3MinScal)
        Me.gpbAi3Input.Controls.Add(Me.Label91)
        Me.gpbAi3Input.Controls.Add(Me.txtAi3MaxScal)
        Me.gpbAi3Input.Controls.Add(Me.Label78)
        Me.gpbAi3Input.Controls.Add(Me.txtAi3Name)
        Me.gpbAi3Input.ForeColor = System.Drawing.Color.Black
        Me.gpbAi3Input.Location = New System.Drawing.Point(8, 155)
        Me.gpbAi3Input.Name = "gpbAi3Input"
        Me.gpbAi3Input.Size = New System.Drawing.Size(247, 139)
        Me.gpbAi3Input.TabIndex = 14
        Me.gpbAi3Input.TabStop = False
        Me.gpbAi3Input.Text = "AI3"
        '
        'chkAi3
        '
        Me.chkAi3.AutoSize = True
        Me.chkAi3.Location = New System.Drawing.Point(33, 19)
        Me.chkAi3.Name = "chkAi3"
        Me.chkAi3.Size = New System.Drawing.Size(59, 17)
        Me.chkAi3.TabIndex = 13
        Me.chkAi3.Text = "Enable"
        Me.chkAi3.UseVisualStyleBackColor = True
        '
        'numAi3Point
        '
        Me.numAi3Point.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.BscAnalogInfo3, "Point", True))
        Me.numAi3Point.Location = New System.Drawing.Point(186, 90)
        Me.numAi3Point.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numAi3Point.Name = "numAi3Point"
        Me.numAi3Point.Size = New System.Drawing.Size(41, 20)
        Me.numAi3Point.TabIndex = 11
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.ForeColor = System.Drawing.Color.Black
        Me.Label134.Location = New System.Drawing.Point(145, 92)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(31, 13)
        Me.Label134.TabIndex = 10
        Me.Label134.Text = "Point"
        '
        'txtAi3Unit
        '
        Me.txtAi3Unit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo3, "Unit", True))
        Me.txtAi3Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi3Unit.Location = New System.Drawing.Point(94, 66)
        Me.txtAi3Unit.MaxLength = 11
        Me.txtAi3Unit.Name = "txtAi3Unit"
        Me.txtAi3Unit.Size = New System.Drawing.Size(134, 20)
        Me.txtAi3Unit.TabIndex = 9
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(30, 69)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(26, 13)
        Me.Label73.TabIndex = 8
        Me.Label73.Text = "Unit"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.ForeColor = System.Drawing.Color.Black
        Me.Label86.Location = New System.Drawing.Point(30, 115)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(54, 13)
        Me.Label86.TabIndex = 6
        Me.Label86.Text = "Min Scale"
        '
        'txtAi3MinScal
        '
        Me.txtAi3MinScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo3, "Minimum_Output", True))
        Me.txtAi3MinScal.Location = New System.Drawing.Point(94, 112)
        Me.txtAi3MinScal.MaxLength = 5
        Me.txtAi3MinScal.Name = "txtAi3MinScal"
        Me.txtAi3MinScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi3MinScal.TabIndex = 3
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.ForeColor = System.Drawing.Color.Black
        Me.Label91.Location = New System.Drawing.Point(30, 92)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(57, 13)
        Me.Label91.TabIndex = 4
        Me.Label91.Text = "Max Scale"
        '
        'txtAi3MaxScal
        '
        Me.txtAi3MaxScal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo3, "Maximum_Output", True))
        Me.txtAi3MaxScal.Location = New System.Drawing.Point(94, 89)
        Me.txtAi3MaxScal.MaxLength = 5
        Me.txtAi3MaxScal.Name = "txtAi3MaxScal"
        Me.txtAi3MaxScal.Size = New System.Drawing.Size(41, 20)
        Me.txtAi3MaxScal.TabIndex = 2
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(30, 46)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(35, 13)
        Me.Label78.TabIndex = 2
        Me.Label78.Text = "Name"
        '
        'txtAi3Name
        '
        Me.txtAi3Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BscAnalogInfo3, "Name", True))
        Me.txtAi3Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAi3Name.Location = New System.Drawing.Point(94, 43)
        Me.txtAi3Name.MaxLength = 15
        Me.txtAi3Name.Name = "txtAi3Name"
        Me.txtAi3Name.Size = New System.Drawing.Size(134, 20)
        Me.txtAi3Name.TabIndex = 1
        '
        'gpbDi2Input
        '
        Me.gpbDi2Input.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gpbDi2Input.Controls.Add(Me.chkDi2Precision)
        Me.gpbDi2Input.Controls.Add(Me.grpTotal2)
        Me.gpbDi2Input.Controls.Add(Me.txtDi2Off)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
