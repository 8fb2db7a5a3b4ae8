' Declares the fields of a Windows Forms window: designer-created labels, text boxes, combo boxes,
' check boxes, tabs, group boxes and binding sources, plus model objects such as bpGarveFen,
' bcSystemInfo and bcRecordCtrl, and arrays that gather controls. Because the class is Partial and
' marked DesignerGenerated, these declarations join the other parts of MainForm at compile time
' into one type that inherits Form. The Friend WithEvents fields let Handles clauses in any part
' of the class attach to the controls' events. The plain Private arrays hold nothing until they
' are assigned, so code that indexes them must run after they are filled.
Imports MELVANEX
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents makes each assignment to the field detach any Handles-clause handlers from the
    ''' old control and attach them to the new one, so these fields should only be reassigned where
    ''' that rewiring is wanted.
    ''' </summary>
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbxAiType1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxAiType2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtAi1MinIn As System.Windows.Forms.TextBox
    Friend WithEvents txtAi1MaxIn As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtAi2MinIn As System.Windows.Forms.TextBox
    Friend WithEvents txtAi2MaxIn As System.Windows.Forms.TextBox
    Friend WithEvents lbAmbient As System.Windows.Forms.Label
    Friend WithEvents txtAmbtVal As System.Windows.Forms.TextBox
    Friend WithEvents grpVolt As System.Windows.Forms.GroupBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents txtResOffset As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrExe As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents txtMinVal As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxVal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each BindingSource passes its DataSource's current item to the controls bound to it, so
    ''' changing DataSource or Position refreshes every bound control at once; each of the two sets
    ''' here has four members.
    ''' </summary>
    Friend WithEvents BscExtCal1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscExtCal2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscExtCal3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscExtCal4 As System.Windows.Forms.BindingSource
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabExtTrig As System.Windows.Forms.TabPage
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents txtSpanOther As System.Windows.Forms.TextBox
    Friend WithEvents txtZeroOther As System.Windows.Forms.TextBox
    Friend WithEvents btnPsetCnt As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents BscHiVolt1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscHiVolt2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscHiVolt3 As System.Windows.Forms.BindingSource
    Friend WithEvents BscHiVolt4 As System.Windows.Forms.BindingSource
    Friend WithEvents txtSpan30V As System.Windows.Forms.TextBox
    Friend WithEvents txtZero30V As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents txtSpan10V As System.Windows.Forms.TextBox
    Friend WithEvents txtZero10V As System.Windows.Forms.TextBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents txtSpan5V As System.Windows.Forms.TextBox
    Friend WithEvents txtZero5V As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents lbDi2Ext As System.Windows.Forms.Label
    Friend WithEvents chkTot1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTot2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label

    ''' <summary>
    ''' These hold one object each and start as Nothing, so members reached through them fail with
    ''' NullReferenceException until they are assigned.
    ''' </summary>
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    Private mSystem As bcSystemInfo
    Private mAiCalInfo As bcAICalInfo
    ''' <summary>
    ''' Declared without a size, these arrays are Nothing until ReDim or assignment gives them
    ''' elements, so reading Length or an element before that throws.
    ''' </summary>
    Private mAnalogInfo() As bcAnalogInfo
    Private mAnalogWr() As bcAnalogWr
    Private mCalInfo() As bcCalibrateInfo
    Private mHivCal() As bcHiVolt
    Private mDigitalInfo() As bcDigitalInfo
    Private mExtCalInfo() As bcExtCalInfo
    Private mNetwork As bcNetworkInfo
    Private mRecordCtrl As bcRecordCtrl
    Private mRecordITV() As bcRecordITV
    Private mUploadCtrl As bcUploadCtrl
    Private mUploadITV As bcUploadITV

    ''' <summary>
    ''' Keeping controls in arrays lets a loop reach the control for entry i by index instead of by
    ''' a separate field name.
    ''' </summary>
    Private chkRecWeeks() As CheckBox
    Private chkUplWeeks() As CheckBox
    Private chkRecHours() As CheckBox
    Private chkUplHours() As CheckBox

    Private recStartTime() As DateTimePicker
    Private recStopTime() As DateTimePicker
    Private recInterval() As ComboBox
    Private recAverage() As ComboBox

    Private aiTypes() As ComboBox
    Private bdAnalogs() As BindingSource
    Private txtAiNames() As TextBox
    Private txtAiUnits() As TextBox
    Private txtAiMaxScls() As TextBox
    Private txtAiMinScls() As TextBox
    Private txtAiMaxIns() As TextBox
    Private txtAiMinIns() As TextBox
    Private numAiPoints() As NumericUpDown
    Private chkAiCtrls() As CheckBox

    ''' <summary>
    ''' These arrays of BindingSource let code pick a binding by index, in the same way as the
    ''' control arrays above.
    ''' </summary>
    Private bdRecItvs() As BindingSource
    Private bdAiCals() As BindingSource
    Private bdDiInfos() As BindingSource
    Private bdExtCals() As BindingSource
    Private bdHivCals() As BindingSource

    Private txtAiVals() As TextBox
    Private txtDiVals() As TextBox
    Private chkDiCtrls() As CheckBox
    Private chkTotCtrls() As CheckBox
    Private txtDiNames() As TextBox
    Private txtDiUnits() As TextBox
    Private txtDiOns() As TextBox
    Private txtDiOffs() As TextBox
    Private txtDiMultiplys() As TextBox
    Private numDiPoints() As NumericUpDown
    Private radDiCounters() As RadioButton
    Private radDiStatuses() As RadioButton

    ''' <summary>
    ''' Indexed by a count of decimal places: index 2 gives "F2", so 3.14159.ToString("F2") yields
    ''' "3.14" and index 0 gives "3"; an index outside 0 to 3 throws IndexOutOfRangeException.
    ''' </summary>
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
    ''' <summary>
    ''' As an Integer field it starts at 0 until code assigns it.
    ''' </summary>
    Private mClientCnt As Integer ' Monitoring number access from another client
    Private InitialFileHelp As String ' Default directory of help file

    'Minimum displaying size
    Private Const XWIDTH As Integer = 40
    Private Const YHEIGH As Integer = 12

    '''''''''Recording mode''''''''''
    Private Const OFFSET_WEEKDAY As Integer = 7

End Class
