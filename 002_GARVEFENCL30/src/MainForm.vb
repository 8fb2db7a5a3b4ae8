' Declares the fields of a Windows Forms main window whose controls cover recording and upload
' schedules and analog and digital input settings, next to a driver object and a hardware
' configuration object. Typed arrays gather related controls and binding sources into sets that
' can be walked by index. The WithEvents fields hold individual controls. The class is partial, so
' every member declared here is shared with the class's other parts.
Imports MELVANEX.commonlib
Imports System.Threading
Imports MELVANEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '================================= variables =================================
    '--- Garvefen driver class
    Private mGarveFen As bpGarveFen
    '--- hardware config class
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Arrays declared with empty parentheses have no size and stay Nothing until assigned, so
    ''' indexing any of these before it is filled throws a NullReferenceException.
    ''' </summary>
    Private chkRecWeeks() As CheckBox
    Private chkUplWeeks() As CheckBox
    Private chkRecHours() As CheckBox
    Private chkUplHours() As CheckBox
    Private recStartTime() As DateTimePicker
    Private recStopTime() As DateTimePicker
    Private recInterval() As ComboBox
    Private recAverage() As ComboBox
    ''' <summary>
    ''' If a control is bound to one of these sources, it shows the item at that source's Position,
    ''' so moving Position changes what the bound control displays.
    ''' </summary>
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
    ''' <summary>
    ''' RadioButtons exclude each other only within the same container, so a counter and status pair
    ''' acts as a single choice only when both buttons share a parent.
    ''' </summary>
    Private radDiCounters() As RadioButton
    Private radDiStatuses() As RadioButton
    '--- Format Point
    '--- count the number of client connect to network

    Private Const XWIDTH As Integer = 40
    ''' <summary>
    ''' Const values are fixed at compile time and are shared by every instance of the form.
    ''' </summary>
    Private Const YHEIGH As Integer = 12
    Private Const OFFSET_WEEKDAY As Integer = 7

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method whose Handles clause names one of these fields receive that
    ''' control's events. Assigning a new control to the field moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents chkUpl14 As CheckBox
    Friend WithEvents chkUpl08 As CheckBox
    Friend WithEvents chkUpl15 As CheckBox
    Friend WithEvents chkUpl07 As CheckBox
    Friend WithEvents chkUpl16 As CheckBox
    Friend WithEvents chkUpl06 As CheckBox
    Friend WithEvents chkUpl17 As CheckBox
    Friend WithEvents chkUpl23 As CheckBox
    Friend WithEvents chkUpl19 As CheckBox
    Friend WithEvents chkUpl22 As CheckBox
    Friend WithEvents chkUpl20 As CheckBox
    Friend WithEvents chkUpl21 As CheckBox
    Friend WithEvents chkUplSat As CheckBox
    Friend WithEvents chkUplFri As CheckBox
    Friend WithEvents chkUplThu As CheckBox
    Friend WithEvents chkUplWed As CheckBox
    Friend WithEvents chkUplTue As CheckBox
    Friend WithEvents chkUplMon As CheckBox
    Friend WithEvents chkUplSun As CheckBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents UploadMode As ComboBox
    Friend WithEvents picBoxRec As PictureBox
    Friend WithEvents cmbRecItv6 As ComboBox
    Friend WithEvents cmbRecItv5 As ComboBox
    Friend WithEvents cmbRecItv4 As ComboBox
    Friend WithEvents cmbRecItv3 As ComboBox
    Friend WithEvents cmbRecItv2 As ComboBox
    Friend WithEvents cmbRecItv1 As ComboBox
    Friend WithEvents cmbRecAvg6 As ComboBox
    Friend WithEvents cmbRecAvg5 As ComboBox
    Friend WithEvents cmbRecAvg4 As ComboBox
    Friend WithEvents cmbRecAvg3 As ComboBox
    Friend WithEvents cmbRecAvg2 As ComboBox
    Friend WithEvents cmbRecAvg1 As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbUplItv As ComboBox
    Friend WithEvents pnlCreate As Panel
    Friend WithEvents chkBackup As CheckBox
    Friend WithEvents radUseOld As RadioButton
    Friend WithEvents radNewTab As RadioButton
    Friend WithEvents chkRemain As CheckBox
    ''' <summary>
    ''' Binding sources declared WithEvents can raise events such as CurrentChanged and
    ''' PositionChanged to handlers in this class.
    ''' </summary>
    Friend WithEvents BscRecordCtrl As BindingSource
    Friend WithEvents BscUploadCtrl As BindingSource
    Friend WithEvents BscRecordITV2 As BindingSource
    Friend WithEvents BscRecordITV3 As BindingSource
    Friend WithEvents BscRecordITV4 As BindingSource
    Friend WithEvents BscRecordITV5 As BindingSource
    Friend WithEvents BscRecordITV6 As BindingSource
    Friend WithEvents Label9 As Label
    Friend WithEvents fullMode As ComboBox
    Friend WithEvents txtRecState As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents txtDeviceName As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents tabDigTrig As TabPage
    Friend WithEvents cbxAverage As ComboBox
    Friend WithEvents cbxInterval As ComboBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents cbxStartDelay As ComboBox
    Friend WithEvents Label26 As Label
    Friend WithEvents grpDayWeek As GroupBox
    ''' <summary>
    ''' Like the other BindingSource fields, these supply no items until something is assigned to
    ''' their DataSource.
    ''' </summary>
    Friend WithEvents BscTagInfo1 As BindingSource
    Friend WithEvents BscTagInfo2 As BindingSource
    Friend WithEvents BscTagInfo3 As BindingSource
    Friend WithEvents BscTagInfo4 As BindingSource
End Class
