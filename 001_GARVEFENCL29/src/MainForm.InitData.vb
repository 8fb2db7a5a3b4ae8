' The form stores two configuration objects, groups its designer controls into indexed arrays, and
' binds the device configuration to its BindingSources. InitData builds arrays of controls so
' other code can loop by day, hour, channel or recording window instead of naming each control.
' Setting CL29 either binds each BindingSource to a bare type or to objects wrapping rows of the
' configuration's page tables. It then relabels the form for the model, redraws the schedule
' image, and enables or removes features depending on whether a channel is present. InitData must
' run before the setter, because the setter reads bdAiCals and bdAnalogs, which only InitData
' fills.
Imports System.IO
Imports System.IO.Ports
Imports MELVANEX

Partial Public Class MainForm
    Inherits Form

#Region "Interface"

    ''' <summary>
    ''' Keeps the two references in form fields and builds the control arrays; it has no failure
    ''' path and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean

        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        ' Index 0 is Sunday and index 6 is Saturday, the same order as .NET's DayOfWeek values, so
        ' recording and upload days share one indexing.
        chkRecWeeks = {chkRecSun, chkRecMon, chkRecTue, chkRecWed, chkRecThu, chkRecFri, chkRecSat}
        chkUplWeeks = {chkUplSun, chkUplMon, chkUplTue, chkUplWed, chkUplThu, chkUplFri, chkUplSat}

        ' The array index equals the hour of day, so chkRecHours(13) is the 13:00 box; the upload
        ' array uses the same indexing.
        chkRecHours = {chkRec00, chkRec01, chkRec02, chkRec03, chkRec04, chkRec05, chkRec06, chkRec07,
                       chkRec08, chkRec09, chkRec10, chkRec11, chkRec12, chkRec13, chkRec14, chkRec15,
                       chkRec16, chkRec17, chkRec18, chkRec19, chkRec20, chkRec21, chkRec22, chkRec23}
        chkUplHours = {chkUpl00, chkUpl01, chkUpl02, chkUpl03, chkUpl04, chkUpl05, chkUpl06, chkUpl07,
                       chkUpl08, chkUpl09, chkUpl10, chkUpl11, chkUpl12, chkUpl13, chkUpl14, chkUpl15,
                       chkUpl16, chkUpl17, chkUpl18, chkUpl19, chkUpl20, chkUpl21, chkUpl22, chkUpl23}

        ' -----------------------------------------------------------------------------------------------------
        ' Param control for Digital Channel
        ' -----------------------------------------------------------------------------------------------------
        '-------------------------------------
        ' Binding
        '-------------------------------------
        bdDiInfos = {BscDigitalInfo1, BscDigitalInfo2}

        '-------------------------------------
        ' Control
        '-------------------------------------
        chkDiCtrls = New CheckBox() {chkDi1, chkDi2}
        ' Each digital array is indexed by channel number minus one, matching bdDiInfos, whose two
        ' sources are bound to Digital_Info rows 0 and 1 in the setter.
        txtDiNames = New TextBox() {txtDi1Name, txtDi2Name}
        txtDiUnits = New TextBox() {txtDi1Unit, txtDi2Unit}
        txtDiOns = New TextBox() {txtDi1On, txtDi2On}
        txtDiOffs = New TextBox() {txtDi1Off, txtDi2Off}
        txtDiMultiplys = New TextBox() {txtDi1Multiply, txtDi2Multiply}
        numDiPoints = New NumericUpDown() {numDi1Point, numDi2Point}
        radDiCounters = New RadioButton() {radDi1Counter, radDi2Counter}
        radDiStatuses = New RadioButton() {radDi1Status, radDi2Status}

        ' -----------------------------------------------------------------------------------------------------
        ' Param control for Analog Channel
        ' -----------------------------------------------------------------------------------------------------
        '-------------------------------------
        ' Binding
        '-------------------------------------
        bdAnalogs = {BscAnalogInfo1, BscAnalogInfo2, BscAnalogInfo3, BscAnalogInfo4}
        '-------------------------------------
        ' Control
        '-------------------------------------
        txtAiNames = New TextBox() {txtAi1Name, txtAi2Name, txtAi3Name, txtAi4Name}
        ' The four analog arrays share bdAnalogs' indexing, so index 3 is the fourth input, the
        ' one the setter relabels for the model.
        txtAiUnits = New TextBox() {txtAi1Unit, txtAi2Unit, txtAi3Unit, txtAi4Unit}
        txtAiMaxScls = New TextBox() {txtAi1MaxScal, txtAi2MaxScal, txtAi3MaxScal, txtAi4MaxScal}
        txtAiMinScls = New TextBox() {txtAi1MinScal, txtAi2MinScal, txtAi3MinScal, txtAi4MinScal}
        numAiPoints = New NumericUpDown() {numAi1Point, numAi2Point, numAi3Point, numAi4Point}
        chkAiCtrls = New CheckBox() {chkAi1, chkAi2, chkAi3, chkAi4}

        ' -----------------------------------------------------------------------------------------------------
        ' Param control for Common type
        ' -----------------------------------------------------------------------------------------------------
        '-------------------------------------
        ' Binding
        '-------------------------------------
        bdAiCals = {BscCalibrateInfo1, BscCalibrateInfo2, BscCalibrateInfo3,
                    BscCalibrateInfo4}

        ' Window k of the six recording windows is bound to row k of the Record_ITV page and lines
        ' up with index k of the start, stop, interval and average arrays below.
        bdRecItvs = {BscRecordITV1, BscRecordITV2, BscRecordITV3, BscRecordITV4,
                     BscRecordITV5, BscRecordITV6}

        '-------------------------------------
        ' Control
        '-------------------------------------
        recStartTime = {tmRecStart1, tmRecStart2, tmRecStart3, tmRecStart4, tmRecStart5, tmRecStart6}
        ' These arrays are filled only here, so code that reads recording times by index depends
        ' on InitData having run.
        recStopTime = {tmRecStop1, tmRecStop2, tmRecStop3, tmRecStop4, tmRecStop5, tmRecStop6}
        recInterval = {cmbRecItv1, cmbRecItv2, cmbRecItv3, cmbRecItv4, cmbRecItv5, cmbRecItv6}
        recAverage = {cmbRecAvg1, cmbRecAvg2, cmbRecAvg3, cmbRecAvg4, cmbRecAvg5, cmbRecAvg6}

        ' Every path returns True.
        Return True
    End Function


#End Region

#Region "Overriding HwUtility"

    ''' <summary>
    ''' Replaces the whole configuration the form shows and rebuilds its bindings, captions,
    ''' schedule image and enabled features to match.
    ''' </summary>
    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL29)
            ' Stored before any binding is rebuilt, so code run during binding refreshes reads the
            ' new configuration.
            mHwConfig = value

            If mHwConfig Is Nothing Then
                ' Binding to a Type gives each BindingSource the property schema with no item, so
                ' bound controls keep their bindings while showing no data.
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
                ' Each source wraps a fixed row index, so Record_ITV needs at least six rows,
                ' Digital_Info two, and Analog_Info and Cal_Info four each; fewer rows raises an
                ' index-out-of-range exception from the DataRow collection.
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

                ' The refresh runs only after every source has been replaced, then
                ' GetFromNonBindingData fills the controls that have no binding.
                RefreshAllBindingSource()

                GetFromNonBindingData()
            End If

            ' Model_Name chooses the form captions; for CL29 the fourth analog input is labelled
            ' Pressure, and any name other than CL29 or CL32 leaves the captions as they were.
            If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                Me.Text = "CL29 Utility"
                mnAbout.Text = "About CL29 Utility"
                gpbAi4Input.Text = "Pressure"
                lbAi4Monitor.Text = "Pressure"
            ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                Me.Text = "CL32 Utility"
                mnAbout.Text = "About CL32 Utility"
                gpbAi4Input.Text = "AI4"
                lbAi4Monitor.Text = "Analog Input 4"
            End If

            ' The bitmap matches the picture box size and is passed first to drawTableRec and then
            ' to brushItvRec, so anything the second draws lies over the first.
            Dim bmItv As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmItv)
            brushItvRec(bmItv)

            ' With no current channel, every command that talks to a device is disabled and the
            ' device-only tabs are removed.
            If mHwConfig.CurrentChannel Is Nothing Then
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

                mnRead.Enabled = False
                mnWrite.Enabled = False
                mnRTC.Enabled = False
                mnAiComp.Enabled = False

                cbxCommand.Enabled = False

                lbLogger.Visible = False
                lbTableName.Visible = False

                ' Removing a page from the tab control takes it out of the form; nothing in this
                ' setter adds it back, so a later assignment with a channel does not restore it.
                tabMain.Controls.Remove(MonitorTab)

                tabMain.Controls.Remove(CalibrateTab)
            Else
                lbLogger.Visible = True
                lbTableName.Visible = True

                ' The calibration tab stays only when this file is in the process's current
                ' working directory, which need not be the executable's folder.
                Dim resourceName As String = My.Computer.FileSystem.CurrentDirectory + "\calibration_zaldedor_ai2695742.bin"

                If Not File.Exists(resourceName) Then
                    tabMain.Controls.Remove(CalibrateTab)
                End If
            End If

            ' Runs on both branches, so every assignment hides the create panel and the remain
            ' checkbox and clears the status text.
            pnlCreate.Visible = False
            chkRemain.Visible = False
            tlsLabel.Text = ""

            ' These calibration boxes have no data binding, so each assignment copies the zero and
            ' span values for each input range from the first calibration source by hand; edits
            ' are not written back through binding.
            txtZero100mV.Text = bdAiCals(0).DataSource.Zero_0_100_mV
            txtZero500mV.Text = bdAiCals(0).DataSource.Zero_0_500_mV
            txtZero1V.Text = bdAiCals(0).DataSource.Zero_0_1_Volt
            txtZero2V.Text = bdAiCals(0).DataSource.Zero_0_2_Volt
            txtSpan100mV.Text = bdAiCals(0).DataSource.Span_0_100_mV
            txtSpan500mV.Text = bdAiCals(0).DataSource.Span_0_500_mV
            txtSpan1V.Text = bdAiCals(0).DataSource.Span_0_1_Volt
            txtSpan2V.Text = bdAiCals(0).DataSource.Span_0_2_Volt
            ' The pressure zero and span come from the single AICal_Info source, not from the
            ' per-channel calibration sources.
            txtZeroPresur.Text = BscAiCalInfo.DataSource.Zero1_4
            txtSpanPresur.Text = BscAiCalInfo.DataSource.Span1_4

            ' Type 60 selects item 0 and type 43 selects item 1; any other type code leaves the
            ' combo box's selection unchanged.
            If bdAnalogs(0).DataSource.Type = 60 Then
                cbxAiType.SelectedIndex = 0
            ElseIf bdAnalogs(0).DataSource.Type = 43 Then
                cbxAiType.SelectedIndex = 1
            End If

        End Set
    End Property

#End Region

End Class
