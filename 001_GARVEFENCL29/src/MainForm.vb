' Declares the controls of a Windows Forms window and the private state that groups them into
' indexable sets. Menu items, a status strip with a timer, scheduling pickers, hour and weekday
' check boxes, combo boxes and binding sources are held as Friend WithEvents fields so event
' handlers can attach to them through Handles clauses. The Private arrays after them are declared
' without a size and stay Nothing until they are assigned. Code that loops over a set of controls
' by index has to assign these arrays first, or indexing them throws a NullReferenceException.
Imports MELVANEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new instance to one moves any Handles-bound
    ''' handlers from the old control to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents ImportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The mn-prefixed items are separate fields from the numbered ToolStripMenuItem fields above,
    ''' so each one raises its own events and needs its own handlers.
    ''' </summary>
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
    ''' <summary>
    ''' The status label lives inside the status strip, so it is shown or hidden along with the
    ''' strip.
    ''' </summary>
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can update
    ''' tlsLabel without Invoke; it raises nothing until it is enabled.
    ''' </summary>
    Friend WithEvents tmrShowSt As System.Windows.Forms.Timer
    Friend WithEvents grpCommand As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ToolStripButton raises its own Click event, apart from any menu item with a similar name,
    ''' so each needs its own handler.
    ''' </summary>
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
    ''' <summary>
    ''' The tab page and the nested tabUpl control set visibility. A control on a page that is not
    ''' selected still exists and keeps its value.
    ''' </summary>
    Friend WithEvents UploadTab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UplAppBox As System.Windows.Forms.GroupBox
    Friend WithEvents tabUpl As System.Windows.Forms.TabControl
    Friend WithEvents tabUplMul As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The pickers come in six numbered sets of start, stop and sample times, and numbering is the
    ''' only thing that ties one set together. A handler that reads set 3 must use tmUplStart3,
    ''' tmUplStop3 and tmUplSamp3 together.
    ''' </summary>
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
    ''' <summary>
    ''' A NumericUpDown returns a Decimal Value kept between its Minimum and Maximum, so code must
    ''' convert it before using it as an Integer count or index.
    ''' </summary>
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
    ''' <summary>
    ''' The hour boxes run from 00 to 23 but are declared out of order. Field order has no effect on
    ''' layout or tab order, so code that needs them by hour should go through an array in hour
    ''' order, not through declaration order.
    ''' </summary>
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
    ''' <summary>
    ''' The seven weekday boxes run Sunday to Saturday. If they go into an array in that order, an
    ''' index matches DayOfWeek, which counts from Sunday as 0.
    ''' </summary>
    Friend WithEvents chkUplSat As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkUplSun As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox SelectedIndex is -1 when nothing is selected, so code that uses it as an index
    ''' must check for that first.
    ''' </summary>
    Friend WithEvents UploadMode As System.Windows.Forms.ComboBox
    Friend WithEvents picBoxRec As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The interval and average combo boxes come in six numbered pairs that match the six picker
    ''' sets by suffix.
    ''' </summary>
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
    ''' <summary>
    ''' These BindingSource fields link controls to a data source. Changes in a bound control reach
    ''' the source only when the binding pushes them, for example on validation or EndEdit.
    ''' </summary>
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

#Region "MEMBERS"
    ''' <summary>
    ''' Both fields start as Nothing, so any member access before assignment throws.
    ''' </summary>
    Private mGarveFen As MELVANEX.bpGarveFen
    Private mModelConfig As MELVANEX.ModelConfig

    ''' <summary>
    ''' Parallel arrays for weekday and hour check boxes. Code that reads or writes a schedule by
    ''' index relies on each array keeping one fixed order.
    ''' </summary>
    Private chkRecWeeks() As CheckBox
    Private chkUplWeeks() As CheckBox

    Private chkRecHours() As CheckBox
    Private chkUplHours() As CheckBox

    ''' <summary>
    ''' The start, stop, interval and average arrays line up by index, so element i of each one
    ''' belongs to the same slot. A change to the length or order of one has to be made in all four.
    ''' </summary>
    Private recStartTime() As DateTimePicker
    Private recStopTime() As DateTimePicker
    Private recInterval() As ComboBox
    Private recAverage() As ComboBox

    ''' <summary>
    ''' The analog arrays run in parallel. Element i of each name, unit, scale, point and enable
    ''' array belongs to the same channel as bdAnalogs(i).
    ''' </summary>
    Private bdAnalogs() As BindingSource
    Private txtAiNames() As TextBox
    Private txtAiUnits() As TextBox
    Private txtAiMaxScls() As TextBox
    Private txtAiMinScls() As TextBox
    Private numAiPoints() As NumericUpDown
    Private chkAiCtrls() As CheckBox

    ''' <summary>
    ''' These two binding source arrays sit apart from the analog set, so their length is not bound
    ''' to the channel count by anything declared here.
    ''' </summary>
    Private bdRecItvs() As BindingSource
    Private bdAiCals() As BindingSource

    ''' <summary>
    ''' The digital arrays run in parallel by index in the same way as the analog ones.
    ''' </summary>
    Private bdDiInfos() As BindingSource
    Private chkDiCtrls() As CheckBox
    Private txtDiNames() As TextBox
    Private txtDiUnits() As TextBox
    Private txtDiOns() As TextBox
    Private txtDiOffs() As TextBox
    Private txtDiMultiplys() As TextBox
    Private numDiPoints() As NumericUpDown
    ''' <summary>
    ''' Each counter and status button pair belongs to one channel, so the two arrays must keep the
    ''' same length.
    ''' </summary>
    Private radDiCounters() As RadioButton
    Private radDiStatuses() As RadioButton

    ''' <summary>
    ''' A Const with no access modifier inside a class is Private. These Integer values are fixed
    ''' when the code is compiled and cannot be changed at run time.
    ''' </summary>
    Const XWIDTH As Integer = 40
    Const YHEIGH As Integer = 12
    Const OFFSET_WEEKDAY As Integer = 7
#End Region

End Class
