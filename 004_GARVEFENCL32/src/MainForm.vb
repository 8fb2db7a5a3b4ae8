' Holds the state of a Windows Forms form, one part of a partial class: two model objects, arrays
' of controls and binding sources, fixed counts and sizes, and controls declared with WithEvents.
' The arrays let repeated controls be reached by index, and the WithEvents fields let event
' handlers attach through Handles clauses. Each field starts as Nothing or zero until it is set.
Imports MELVANEX
Imports System.Threading
Imports System.Xml.Serialization
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

#Region " Create members variable "
  ''' <summary>
  ''' Single instances of the bpGarveFen and ModelConfig types from the imported namespace; they are
  ''' Nothing until assigned.
  ''' </summary>
  Private mGarveFen As bpGarveFen
  Private mModelConfig As ModelConfig
  ''' <summary>
  ''' Arrays of controls are declared without a size, so each stays Nothing until an array is
  ''' assigned, and indexing it before then throws.
  ''' </summary>
  Private chkRecWeeks As CheckBox()
  Private chkUplWeeks As CheckBox()
  Private chkRecHours As CheckBox()
  Private chkUplHours As CheckBox()

  Private recStartTime As DateTimePicker()
  Private recStopTime As DateTimePicker()
  Private recInterval As ComboBox()
  Private recAverage As ComboBox()
  Private bdAnalogs As BindingSource()

  Private txtAiNames As TextBox()
  Private txtAiUnits As TextBox()
  Private txtAiMaxScls As TextBox()
  Private txtAiMinScls As TextBox()
  Private numAiPoints As NumericUpDown()
  Private chkAiCtrls As CheckBox()
  Private bdRecItvs As BindingSource()
  Private bdAiCals As BindingSource()

  Private bdDiInfos As BindingSource()
  Private chkDiCtrls As CheckBox()
  Private txtDiNames As TextBox()
  Private txtDiUnits As TextBox()
  Private txtDiOns As TextBox()
  Private txtDiOffs As TextBox()

  Private txtDiMultiplys As TextBox()
  Private numDiPoints As NumericUpDown()
  Private radDiCounters As RadioButton()
  Private radDiStatuses As RadioButton()

  Private chkTagEn As CheckBox()
  Private txtTagNames As TextBox()
  Private TotalValTxt As TextBox()
  Private TotalGrp As GroupBox()
  Private DiPoint As NumericUpDown()
  Private bdTagInfo As BindingSource()

  ''' <summary>
  ''' Private Const values are fixed at compile time, so changing a count here changes it everywhere
  ''' it is used in the class.
  ''' </summary>
  Private Const __AI_NUM As Integer = 4
  Private Const __DI_NUM As Integer = 2
  Private Const __BATT_NUM As Integer = 1
  Private Const __SIGNAL_NUM As Integer = 1
  Private Const __TOTAL_NUM As Integer = 2

  ''' <summary>
  ''' An Integer field starts at zero.
  ''' </summary>
  Private mClientCnt As Integer
  Private InitialFileHelp As String
  ''' <summary>
  ''' Constant sizes of 40 and 12, and an offset of 7.
  ''' </summary>
  Private Const XWIDTH As Integer = 40
  Private Const YHEIGH As Integer = 12
  Private Const OFFSET_WEEKDAY As Integer = 7
#End Region

    ''' <summary>
    ''' Container for the form's non-visual components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these fields visible across the assembly; WithEvents lets methods handle their
    ''' events through Handles clauses.
    ''' </summary>
    Friend WithEvents grpTotal1 As GroupBox
    Friend WithEvents chkTotal1En As CheckBox
    Friend WithEvents grpTotal2 As GroupBox
    Friend WithEvents chkTotal2En As CheckBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents chkSignalEn As CheckBox
    Friend WithEvents chkBattEn As CheckBox
    ''' <summary>
    ''' Four separately named BindingSource fields, in addition to the bdTagInfo array.
    ''' </summary>
    Friend WithEvents BscTagInfo4 As BindingSource
    Friend WithEvents BscTagInfo3 As BindingSource
    Friend WithEvents BscTagInfo2 As BindingSource
    Friend WithEvents BscTagInfo1 As BindingSource
    Friend WithEvents Label31 As Label
    Friend WithEvents txtTotal2Value As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txtTotal1Value As TextBox
    Friend WithEvents txtTotalName1 As TextBox
    Friend WithEvents txtTotalName2 As TextBox
    Friend WithEvents chkDi1Precision As CheckBox
    Friend WithEvents chkDi2Precision As CheckBox
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents GroupBox13 As GroupBox
    Friend WithEvents txtBattName As TextBox
    Friend WithEvents txtSignalName As TextBox
    Friend WithEvents TotalizerDataTypeToolStripMenuItem As ToolStripMenuItem

End Class
