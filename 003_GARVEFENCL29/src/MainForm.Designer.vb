Imports MELVANEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    Private components As System.ComponentModel.IContainer

    ''CREATION OF ALL CONTROL VECTOR
    Private chkRecWeeks() As CheckBox
    Private chkUplWeeks() As CheckBox
    Private chkRecHours() As CheckBox
    Private chkUplHours() As CheckBox
    Private recStartTime() As DateTimePicker
    Private recStopTime() As DateTimePicker
    Private recInterval() As System.Windows.Forms.ComboBox
    Private recAverage() As System.Windows.Forms.ComboBox
    Private bdAnalogs() As BindingSource
    Private txtAiNames() As TextBox
    Private txtAiUnits() As TextBox
    Private txtAiMaxScls() As TextBox
    Private txtAiMinScls() As TextBox
    Private numAiPoints() As NumericUpDown
    Private chkAiCtrls() As CheckBox
    Private bdRecItvs() As BindingSource
    Private bdAiCals() As BindingSource
    Private bdDiInfos() As BindingSource
    Private chkDiCtrls() As CheckBox
    Private txtDiNames() As TextBox
    Private txtDiUnits() As TextBox
    Private txtDiOns() As TextBox
    Private txtDiOffs() As TextBox
    Private txtDiMultiplys() As TextBox
    Private numDiPoints() As NumericUpDown
    Private radDiCounters() As RadioButton
    Private radDiStatuses() As RadioButton
    ''ADD TAG INFO TO INPUT TAB
    Private chkTagEn() As CheckBox
    Private TagName() As TextBox
    Private TotalValTxt() As TextBox
    Private TotalGrp() As GroupBox

    Private DiPoint() As NumericUpDown
    Private bdTagInfo() As BindingSource
    ''===================================

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig

    Private Const __AI_NUM As Integer = 4
    Private Const __DI_NUM As Integer = 2
    Private Const __BATT_NUM As Integer = 1
    Private Const __SIGNAL_NUM As Integer = 1
    Private Const __TOTAL_NUM As Integer = 2


    Private Const XWIDTH As Integer = 40
    Private Const YHEIGH As Integer = 12
    Private Const OFFSET_WEEKDAY As Integer = 7

    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents NetworkTab As System.Windows.Forms.TabPage
    Friend WithEvents InputTab As System.Windows.Forms.TabPage
    Friend WithEvents tlsControl As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnRead As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnWrite As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecordTab As System.Windows.Forms.TabPage
    Friend WithEvents MonitorTab As System.Windows.Forms.TabPage
    Friend WithEvents RecordBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RecordMode As System.Windows.Forms.ComboBox
    Friend WithEvents chkRecSat As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecSun As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RecAppBox As System.Windows.Forms.GroupBox
    Friend WithEvents chkRec23 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec22 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec21 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec20 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec19 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec18 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec17 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec16 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec15 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec14 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec13 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec11 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec09 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec08 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec07 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec06 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec05 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec04 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec03 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec02 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec01 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRec00 As System.Windows.Forms.CheckBox
    Friend WithEvents tabRec As System.Windows.Forms.TabControl
    Friend WithEvents tabRecApp As System.Windows.Forms.TabPage
    Friend WithEvents tabRecMul As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents numTotalRec As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbRec6 As System.Windows.Forms.Label
    Friend WithEvents lbRec5 As System.Windows.Forms.Label
    Friend WithEvents lbRec4 As System.Windows.Forms.Label
    Friend WithEvents lbRec3 As System.Windows.Forms.Label
    Friend WithEvents lbRec2 As System.Windows.Forms.Label
    Friend WithEvents lbRec1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGroupKey As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents numPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtHostName As System.Windows.Forms.TextBox
    Friend WithEvents cbxCommand As System.Windows.Forms.ComboBox
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtCmdResp As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btnStartCmd As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lbTableName As System.Windows.Forms.Label
    Friend WithEvents lbLogger As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents picStGPRS As System.Windows.Forms.PictureBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents picStServ As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents picStUp As System.Windows.Forms.PictureBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents gpbDi1Input As System.Windows.Forms.GroupBox
    Friend WithEvents numDi1Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDi1Multiply As System.Windows.Forms.TextBox
    Friend WithEvents lbDi1Point As System.Windows.Forms.Label
    Friend WithEvents lbDi1Multiply As System.Windows.Forms.Label
    Friend WithEvents txtDi1Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents radDi1Status As System.Windows.Forms.RadioButton
    Friend WithEvents radDi1Counter As System.Windows.Forms.RadioButton
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtDi1Name As System.Windows.Forms.TextBox
    Friend WithEvents gpbAi4Input As System.Windows.Forms.GroupBox
    Friend WithEvents numAi4Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents txtAi4Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtAi4MinScal As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents txtAi4MaxScal As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txtAi4Name As System.Windows.Forms.TextBox
    Friend WithEvents gpbAi3Input As System.Windows.Forms.GroupBox
    Friend WithEvents numAi3Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents txtAi3Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents txtAi3MinScal As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents txtAi3MaxScal As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents txtAi3Name As System.Windows.Forms.TextBox
    Friend WithEvents gpbDi2Input As System.Windows.Forms.GroupBox
    Friend WithEvents numDi2Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDi2Multiply As System.Windows.Forms.TextBox
    Friend WithEvents lbDi2Point As System.Windows.Forms.Label
    Friend WithEvents lbDi2Multiply As System.Windows.Forms.Label
    Friend WithEvents txtDi2Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents radDi2Status As System.Windows.Forms.RadioButton
    Friend WithEvents radDi2Counter As System.Windows.Forms.RadioButton
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtDi2Name As System.Windows.Forms.TextBox
    Friend WithEvents gpbAi2Input As System.Windows.Forms.GroupBox
    Friend WithEvents numAi2Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents txtAi2Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtAi2MinScal As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents txtAi2MaxScal As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtAi2Name As System.Windows.Forms.TextBox
    Friend WithEvents gpbAi1Input As System.Windows.Forms.GroupBox
    Friend WithEvents chkAi1 As System.Windows.Forms.CheckBox
    Friend WithEvents numAi1Point As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtAi1Unit As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtAi1MinScal As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtAi1MaxScal As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txtAi1Name As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents lbAi4Monitor As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtDi2Value As System.Windows.Forms.TextBox
    Friend WithEvents txtDi1Value As System.Windows.Forms.TextBox
    Friend WithEvents txtAi4Value As System.Windows.Forms.TextBox
    Friend WithEvents txtAi3Value As System.Windows.Forms.TextBox
    Friend WithEvents txtAi2Value As System.Windows.Forms.TextBox
    Friend WithEvents txtAi1Value As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents grpModem As System.Windows.Forms.GroupBox
    Friend WithEvents txtRegist As System.Windows.Forms.TextBox
    Friend WithEvents txtBattVal As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtSignal As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txtMaxRec As System.Windows.Forms.TextBox
    Friend WithEvents txtNumRec As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtModName As System.Windows.Forms.TextBox
    Friend WithEvents BscSystemInfo As System.Windows.Forms.BindingSource
    Friend WithEvents chkDi1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAi4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAi3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDi2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAi2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClrLog As System.Windows.Forms.Button
    Friend WithEvents btnRdLog As System.Windows.Forms.Button
    Friend WithEvents txtLogger As System.Windows.Forms.TextBox
    Friend WithEvents btnSvCsv As System.Windows.Forms.Button
    Friend WithEvents btnClrRec As System.Windows.Forms.Button
    Friend WithEvents BscNetworkInfo As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscUploadITV As System.Windows.Forms.BindingSource
    Friend WithEvents BscDigitalInfo1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscDigitalInfo2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo4 As System.Windows.Forms.BindingSource
    Friend WithEvents BscCalibrateInfo1 As System.Windows.Forms.BindingSource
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
    Friend WithEvents txtMaxRaw As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents txtMinRaw As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents numChannel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbxGain As System.Windows.Forms.ComboBox
    Friend WithEvents btnRdAllCal As System.Windows.Forms.Button
    Friend WithEvents grpPressure As System.Windows.Forms.GroupBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txtZeroPresur As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txtSpanPresur As System.Windows.Forms.TextBox
    Friend WithEvents btnRdMinVolt As System.Windows.Forms.Button
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btnCalPresur As System.Windows.Forms.Button
    Friend WithEvents txtMinVolt As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents btnRdMaxVolt As System.Windows.Forms.Button
    Friend WithEvents txtMaxVolt As System.Windows.Forms.TextBox
    Friend WithEvents grpCurrVolt As System.Windows.Forms.GroupBox
    Friend WithEvents btnRdSignal As System.Windows.Forms.Button
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSvFlsh As System.Windows.Forms.Button
    Friend WithEvents tsBtnRemote As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnMainFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnRead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnMainTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnRemote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnRTC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAiComp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrShowSt As System.Windows.Forms.Timer
    Friend WithEvents grpCommand As System.Windows.Forms.GroupBox
    Friend WithEvents tsBtnRTC As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRdCalRtc As System.Windows.Forms.Button
    Friend WithEvents btnGenClk As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFreq As System.Windows.Forms.TextBox
    Friend WithEvents txtCalRtc As System.Windows.Forms.TextBox
    Friend WithEvents btnCalRtc As System.Windows.Forms.Button
    Friend WithEvents btnSvRtc As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UploadTab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UplAppBox As System.Windows.Forms.GroupBox
    Friend WithEvents tabUpl As System.Windows.Forms.TabControl
    Friend WithEvents tabUplMul As System.Windows.Forms.TabPage
    Friend WithEvents tmUplSamp6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplSamp5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplSamp4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplSamp3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplSamp2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplSamp1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStop1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmUplStart1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numTotalUpl As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbUpl6 As System.Windows.Forms.Label
    Friend WithEvents lbUpl5 As System.Windows.Forms.Label
    Friend WithEvents lbUpl4 As System.Windows.Forms.Label
    Friend WithEvents lbUpl3 As System.Windows.Forms.Label
    Friend WithEvents lbUpl2 As System.Windows.Forms.Label
    Friend WithEvents lbUpl1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tabUplApp As System.Windows.Forms.TabPage
    Friend WithEvents chkUpl18 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl00 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl01 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl02 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl03 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl04 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl05 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl11 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl13 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl09 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl14 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl08 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl15 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl07 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl16 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl06 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl17 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl23 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl19 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl22 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl20 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpl21 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplSat As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplSun As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents UploadMode As System.Windows.Forms.ComboBox
    Friend WithEvents picBoxRec As System.Windows.Forms.PictureBox
    Friend WithEvents cmbRecItv6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecItv5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecItv4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecItv3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecItv2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecItv1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRecAvg1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbUplItv As System.Windows.Forms.ComboBox
    Friend WithEvents mnModem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlCreate As System.Windows.Forms.Panel
    Friend WithEvents chkBackup As System.Windows.Forms.CheckBox
    Friend WithEvents radUseOld As System.Windows.Forms.RadioButton
    Friend WithEvents radNewTab As System.Windows.Forms.RadioButton
    Friend WithEvents chkRemain As System.Windows.Forms.CheckBox
    Friend WithEvents BscRecordCtrl As System.Windows.Forms.BindingSource
    Friend WithEvents BscUploadCtrl As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV4 As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV5 As System.Windows.Forms.BindingSource
    Friend WithEvents BscRecordITV6 As System.Windows.Forms.BindingSource
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMinVal As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxVal As System.Windows.Forms.TextBox
    Friend WithEvents grpAiType As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetType As System.Windows.Forms.Button
    Friend WithEvents btnGetType As System.Windows.Forms.Button
    Friend WithEvents cbxAiType As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents grpTotal1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTotal1En As System.Windows.Forms.CheckBox
    Friend WithEvents grpTotal2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTotal2En As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSignalEn As System.Windows.Forms.CheckBox
    Friend WithEvents chkBattEn As System.Windows.Forms.CheckBox
    Friend WithEvents BscTagInfo4 As System.Windows.Forms.BindingSource
    Friend WithEvents BscTagInfo3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscTagInfo2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscTagInfo1 As System.Windows.Forms.BindingSource
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtTotal2Value As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtTotal1Value As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalName2 As System.Windows.Forms.TextBox
    Friend WithEvents chkDi1Precision As System.Windows.Forms.CheckBox
    Friend WithEvents chkDi2Precision As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBattName As System.Windows.Forms.TextBox
    Friend WithEvents txtSignalName As System.Windows.Forms.TextBox
    Friend WithEvents TotalizerDataTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
