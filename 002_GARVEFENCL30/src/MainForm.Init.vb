' Initialises the main form's control arrays and binds a hardware configuration's page tables to
' the form's binding sources. InitData must run first: it stores the shared model objects and
' groups the separate designer controls into indexed arrays, so other code can loop over weekdays,
' hours, channels and interval slots. Assigning the CL30 property then does one of two things.
' With Nothing, it resets every binding source to an empty schema. With a configuration, it wraps
' rows of the configuration's page tables, then refreshes bound and unbound data. In both cases it
' redraws the recording-interval bar and enables or removes toolbar buttons, menus and tabs
' depending on whether a configuration with a current channel is present.
Imports System.Drawing.Drawing2D
Imports MELVANEX
Imports System.ComponentModel
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly ProgramName As String = "Zaldedor CL30 Utility"

    ''' <summary>
    ''' WithEvents lets this form handle events raised by the configuration object; it is assigned
    ''' through the CL30 property, whose setter rebinds the whole form.
    ''' </summary>
    Private WithEvents mHwConfig As CL30
    ''' <summary>
    ''' Numeric format strings indexed by a decimal-point count, so index 2 gives "F2" and 3.14159
    ''' shows as "3.14"; only indices 0 to 3 exist.
    ''' </summary>
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
    '' Controls array

    Dim mClientCnt As Integer = 0
    ''' <summary>
    ''' Relative file name with no folder, so it resolves against whatever directory the caller
    ''' combines it with.
    ''' </summary>
    Dim InitialFileHelp As String = "CL30 Utility.pdf"

    ''' <summary>
    ''' Only the designer controls exist after construction; the control arrays stay empty until
    ''' InitData runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Always returns True. The order of each array is its index, so every array in one group must
    ''' keep the same length and channel order.
    ''' </summary>
    Public Function InitData(xGarvefen As bpGarveFen, xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        '' Record Time Interval and Average Sample (Number)
        chkRecWeeks = {chkRecSun, chkRecMon, chkRecTue, chkRecWed, chkRecThu, chkRecFri, chkRecSat}
        ' Weekday arrays run from Sunday at index 0 to Saturday at index 6, the same numbering as
        ' .NET DayOfWeek.
        chkUplWeeks = {chkUplSun, chkUplMon, chkUplTue, chkUplWed, chkUplThu, chkUplFri, chkUplSat}
        ' Hour arrays have 24 entries, and the index equals the hour of day, so chkRec13 is index
        ' 13.
        chkRecHours = {chkRec00, chkRec01, chkRec02, chkRec03, chkRec04, chkRec05, chkRec06, chkRec07, chkRec08, chkRec09, chkRec10, _
                       chkRec11, chkRec12, chkRec13, chkRec14, chkRec15, chkRec16, chkRec17, chkRec18, chkRec19, chkRec20, chkRec21, _
                       chkRec22, chkRec23}
        chkUplHours = {chkUpl00, chkUpl01, chkUpl02, chkUpl03, chkUpl04, chkUpl05, chkUpl06, chkUpl07, chkUpl08, chkUpl09, chkUpl10, _
                       chkUpl11, chkUpl12, chkUpl13, chkUpl14, chkUpl15, chkUpl16, chkUpl17, chkUpl18, chkUpl19, chkUpl20, chkUpl21, _
                       chkUpl22, chkUpl23}
        '' Digiital Area
        bdDiInfos = {BscDigitalInfo1, BscDigitalInfo2}
        ' Digital arrays hold two entries: index 0 is channel 1 and index 1 is channel 2.
        chkDiCtrls = {chkDi1, chkDi2}
        txtDiNames = {txtDi1Name, txtDi2Name}
        txtDiUnits = {txtDi1Unit, txtDi2Unit}
        txtDiOns = {txtDi1On, txtDi2On}
        txtDiOffs = {txtDi1Off, txtDi2Off}
        txtDiMultiplys = {txtDi1Multiply, txtDi2Multiply}
        numDiPoints = {numDi1Point, numDi2Point}
        radDiCounters = {radDi1Counter, radDi2Counter}
        radDiStatuses = {radDi1Status, radDi2Status}
        '' Analog Area
        bdAnalogs = {BscAnalogInfo1, BscAnalogInfo2, BscAnalogInfo3, BscAnalogInfo4}
        ' Analog arrays hold four entries, index 0 for channel 1 through index 3 for channel 4.
        txtAiNames = {txtAi1Name, txtAi2Name, txtAi3Name, txtAi4Name}
        txtAiUnits = {txtAi1Unit, txtAi2Unit, txtAi3Unit, txtAi4Unit}
        txtAiMaxScls = {txtAi1MaxScal, txtAi2MaxScal, txtAi3MaxScal, txtAi4MaxScal}
        txtAiMinScls = {txtAi1MinScal, txtAi2MinScal, txtAi3MinScal, txtAi4MinScal}
        numAiPoints = {numAi1Point, numAi2Point, numAi3Point, numAi4Point}
        chkAiCtrls = {chkAi1, chkAi2, chkAi3, chkAi4}
        ' The CL30 setter reads bdAiCals(0), so InitData must run before a non-Nothing
        ' configuration is assigned.
        bdAiCals = {BscCalibrateInfo1, BscCalibrateInfo2, BscCalibrateInfo3, BscCalibrateInfo4}

        '' Record Time Interval Area
        bdRecItvs = {BscRecordITV1, BscRecordITV2, BscRecordITV3, BscRecordITV4, BscRecordITV5, BscRecordITV6}
        ' Six record-interval slots; slot i pairs with BscRecordITV(i+1) and with row i of the
        ' Record_ITV table.
        recStartTime = {tmRecStart1, tmRecStart2, tmRecStart3, tmRecStart4, tmRecStart5, tmRecStart6}
        recStopTime = {tmRecStop1, tmRecStop2, tmRecStop3, tmRecStop4, tmRecStop5, tmRecStop6}
        recInterval = {cmbRecItv1, cmbRecItv2, cmbRecItv3, cmbRecItv4, cmbRecItv5, cmbRecItv6}
        recAverage = {cmbRecAvg1, cmbRecAvg2, cmbRecAvg3, cmbRecAvg4, cmbRecAvg5, cmbRecAvg6}
        Return True
    End Function

    Public Property CL30 As CL30
        Get
            Return mHwConfig
        End Get
        Set(value As CL30)
            mHwConfig = value
            ' Setting DataSource to a Type gives each binding source that type's property list but
            ' no item. Bound controls stay wired up yet show nothing.
            If mHwConfig Is Nothing Then
                BscSystemInfo.DataSource = GetType(bcSystemInfo)
                BscNetworkInfo.DataSource = GetType(bcNetworkInfo)
                BscRecordITV1.DataSource = GetType(bcRecordITV)
                BscRecordITV2.DataSource = GetType(bcRecordITV)
                BscRecordITV3.DataSource = GetType(bcRecordITV)
                BscRecordITV4.DataSource = GetType(bcRecordITV)
                BscRecordITV5.DataSource = GetType(bcRecordITV)
                BscRecordITV6.DataSource = GetType(bcRecordITV)
                BscRecordCtrl.DataSource = GetType(bcRecordCtrl)
                BscUploadITV.DataSource = GetType(bcUploadITV)
                BscUploadCtrl.DataSource = GetType(bcUploadCtrl)
                BscDigitalInfo1.DataSource = GetType(bcDigitalInfo)
                BscDigitalInfo2.DataSource = GetType(bcDigitalInfo)
                BscAnalogInfo1.DataSource = GetType(bcAnalogInfo)
                BscAnalogInfo2.DataSource = GetType(bcAnalogInfo)
                BscAnalogInfo3.DataSource = GetType(bcAnalogInfo)
                BscAnalogInfo4.DataSource = GetType(bcAnalogInfo)
                BscCalibrateInfo1.DataSource = GetType(bcCalibrateInfo)
                BscCalibrateInfo2.DataSource = GetType(bcCalibrateInfo)
                BscCalibrateInfo3.DataSource = GetType(bcCalibrateInfo)
                BscCalibrateInfo4.DataSource = GetType(bcCalibrateInfo)
                BscAiCalInfo.DataSource = GetType(bcAICalInfo)
            Else
                ' Each binding object wraps one DataRow of a named page table. The tables must
                ' hold at least the rows read here: six in Record_ITV, two in Digital_Info, four
                ' each in Analog_Info and Cal_Info, and one in each other table. Otherwise Rows(n)
                ' throws before any later step runs.
                BscSystemInfo.DataSource = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
                BscNetworkInfo.DataSource = New bcNetworkInfo(mHwConfig.GetPageDT("Network_Info").Rows(0))
                BscRecordITV1.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(0))
                BscRecordITV2.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(1))
                BscRecordITV3.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(2))
                BscRecordITV4.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(3))
                BscRecordITV5.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(4))
                BscRecordITV6.DataSource = New bcRecordITV(mHwConfig.GetPageDT("Record_ITV").Rows(5))
                BscRecordCtrl.DataSource = New bcRecordCtrl(mHwConfig.GetPageDT("Record_Ctrl").Rows(0))
                BscUploadITV.DataSource = New bcUploadITV(mHwConfig.GetPageDT("Upload_ITV").Rows(0))
                BscUploadCtrl.DataSource = New bcUploadCtrl(mHwConfig.GetPageDT("Upload_Ctrl").Rows(0))
                BscDigitalInfo1.DataSource = New bcDigitalInfo(mHwConfig.GetPageDT("Digital_Info").Rows(0))
                BscDigitalInfo2.DataSource = New bcDigitalInfo(mHwConfig.GetPageDT("Digital_Info").Rows(1))
                BscAnalogInfo1.DataSource = New bcAnalogInfo(mHwConfig.GetPageDT("Analog_Info").Rows(0))
                BscAnalogInfo2.DataSource = New bcAnalogInfo(mHwConfig.GetPageDT("Analog_Info").Rows(1))
                BscAnalogInfo3.DataSource = New bcAnalogInfo(mHwConfig.GetPageDT("Analog_Info").Rows(2))
                BscAnalogInfo4.DataSource = New bcAnalogInfo(mHwConfig.GetPageDT("Analog_Info").Rows(3))
                BscCalibrateInfo1.DataSource = New bcCalibrateInfo(mHwConfig.GetPageDT("Cal_Info").Rows(0))
                BscCalibrateInfo2.DataSource = New bcCalibrateInfo(mHwConfig.GetPageDT("Cal_Info").Rows(1))
                BscCalibrateInfo3.DataSource = New bcCalibrateInfo(mHwConfig.GetPageDT("Cal_Info").Rows(2))
                BscCalibrateInfo4.DataSource = New bcCalibrateInfo(mHwConfig.GetPageDT("Cal_Info").Rows(3))
                BscAiCalInfo.DataSource = New bcAICalInfo(mHwConfig.GetPageDT("AICal_Info").Rows(0))
                '' Get All Datasource Which are Bindded to All Controls in Form Screen
                RefreshAllBindingSource()
                '' Refresh All No Binding Data
                GetFromNonBindingData()
            End If
            '' Draw Time Interval Bar
            Dim BmpDrawImg As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ' Both drawing calls work on the same bitmap, in this order. The bitmap is sized to
            ' picBoxRec, so it must be rebuilt if the box is resized.
            drawTableRec(BmpDrawImg)
            brushItvRec(BmpDrawImg)
            '' Remove Network Tab and Upload Tab out tabMain
            tabMain.Controls.Remove(NetworkTab)
            ' Removed on every assignment, with or without a configuration. Removing a control
            ' that is no longer in the collection does nothing, so repeated assignments are
            ' harmless here.
            tabMain.Controls.Remove(UploadTab)
            '' Enable/Disable Button Toolbar
            If mHwConfig Is Nothing OrElse mHwConfig.CurrentChannel Is Nothing Then
                ' A configuration without a current channel still fills the bound controls above,
                ' but every button, menu item and the command box below are disabled.
                tsBtnRead.Enabled = False
                tsBtnWrite.Enabled = False
                tsBtnRTC.Enabled = False
                btnRefresh.Enabled = False
                btnSvCsv.Enabled = False
                btnClrRec.Enabled = False
                btnRdSignal.Enabled = False
                btnRdLog.Enabled = False
                btnClrLog.Enabled = False
                btnAccess.Enabled = False
                btnWrSerial.Enabled = False
                btnStartCmd.Enabled = False

                '' Enbale/ Disable Menu
                mnRead.Enabled = False
                mnWrite.Enabled = False
                mnRTC.Enabled = False
                mnAiComp.Enabled = False
                '' Enable Disable ComboBox Command
                cbxCommand.Enabled = False
                lbLogger.Visible = False
                lbTableName.Visible = False
                ' Neither branch adds these tabs back, so once removed they stay hidden for every
                ' later assignment.
                tabMain.Controls.Remove(MonitorTab)
                tabMain.Controls.Remove(CalibrateTab)
            Else
                '' Show Logger Name and Table Name
                lbLogger.Visible = True
                ' Shown only when a configuration with a current channel is present; the other
                ' branch hides them again.
                lbTableName.Visible = True
                '' Check File Calibration is Exist then Display Calibrate
                If Not File.Exists(My.Computer.FileSystem.CurrentDirectory & "\" & "calibration_zaldedor_ai2695742.bin") Then
                    ' The calibrate tab stays only when the calibration file exists in the
                    ' process's current directory, which need not be the program's own folder.
                    tabMain.Controls.Remove(CalibrateTab)
                End If

            End If
            '' Hide Panel Create
            pnlCreate.Visible = False
            '' Hide Checkbox ChkRemain
            chkRemain.Visible = False
            '' Status Update Label tlsLabel Empty
            tlsLabel.Text = ""
            ' Runs only with a configuration, because the calibration binding sources then hold
            ' real rows rather than a bare type.
            If mHwConfig IsNot Nothing Then
                '' Set Value Calibration
                txtZero100mV.Text = CStr(bdAiCals(0).DataSource.Zero_0_100_mV)
                ' Every voltage-range zero and span comes from the first calibration entry
                ' (channel 1) only, whichever analog channel is selected.
                txtZero500mV.Text = CStr(bdAiCals(0).DataSource.Zero_0_500_mV)
                txtZero1V.Text = CStr(bdAiCals(0).DataSource.Zero_0_1_Volt)
                txtZero2V.Text = CStr(bdAiCals(0).DataSource.Zero_0_2_Volt)
                txtSpan100mV.Text = CStr(bdAiCals(0).DataSource.Span_0_100_mV)
                txtSpan500mV.Text = CStr(bdAiCals(0).DataSource.Span_0_500_mV)
                txtSpan1V.Text = CStr(bdAiCals(0).DataSource.Span_0_1_Volt)
                txtSpan2V.Text = CStr(bdAiCals(0).DataSource.Span_0_2_Volt)
                '' Set The Pressure zero and span
                txtZeroPresur.Text = CStr(BscAiCalInfo.DataSource.Zero1_4)
                ' The pressure zero and span come from the separate AICal_Info binding, not from
                ' the per-channel calibration entries.
                txtSpanPresur.Text = CStr(BscAiCalInfo.DataSource.Span1_4)
            End If
        End Set
    End Property

End Class
