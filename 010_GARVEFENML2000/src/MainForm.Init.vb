' Wires the main form to its data in two steps. InitData stores the two model objects and groups
' the per-weekday, per-hour, per-channel and per-slot controls and binding sources into
' index-aligned arrays, so other code can reach channel or slot n by array index. The CLxx setter
' takes a hardware configuration and points the binding sources at wrappers around fixed rows of
' named page tables, or at the bare wrapper types when the value is Nothing. It then redraws the
' recording chart and adjusts tabs, buttons and the analog type lists for the current channel and
' model name. InitData must run before the setter, which reads bdAiCals, bdExtCals, bdHivCals and
' aiTypes.
Imports MELVANEX

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Stores the arguments and builds the control and data arrays; it returns True on every path,
    ''' so a caller testing the result never sees False.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean

        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        ' Day arrays run Sunday to Saturday, so index 0 is Sunday and index 6 is Saturday, the
        ' same numbering as DayOfWeek.
        chkRecWeeks = New CheckBox() {chkRecSun, chkRecMon, chkRecTue, chkRecWed, chkRecThu, chkRecFri, chkRecSat}
        chkUplWeeks = New CheckBox() {chkUplSun, chkUplMon, chkUplTue, chkUplWed, chkUplThu, chkUplFri, chkUplSat}
        
        ' Hour arrays hold 24 boxes where index h is hour h, e.g. chkRecHours(13) is chkRec13 and
        ' chkUplHours(0) is chkUpl00.
        chkRecHours = New CheckBox() {chkRec00, chkRec01, chkRec02, chkRec03, chkRec04, chkRec05, chkRec06, chkRec07, chkRec08, chkRec09, chkRec10, chkRec11, _
                                      chkRec12, chkRec13, chkRec14, chkRec15, chkRec16, chkRec17, chkRec18, chkRec19, chkRec20, chkRec21, chkRec22, chkRec23}
        chkUplHours = New CheckBox() {chkUpl00, chkUpl01, chkUpl02, chkUpl03, chkUpl04, chkUpl05, chkUpl06, chkUpl07, chkUpl08, chkUpl09, chkUpl10, chkUpl11, _
                                      chkUpl12, chkUpl13, chkUpl14, chkUpl15, chkUpl16, chkUpl17, chkUpl18, chkUpl19, chkUpl20, chkUpl21, chkUpl22, chkUpl23}

        ' Analog arrays have four entries (index 0-3) and digital ones two (index 0-1), and the
        ' same index means the same channel in every array.
        txtAiVals = New TextBox() {txtAi1Value, txtAi2Value, txtAi3Value, txtAi4Value}
        txtDiVals = New TextBox() {txtDi1Value, txtDi2Value}

        bdDiInfos = New BindingSource() {BscDigitalInfo1, BscDigitalInfo2}
        chkDiCtrls = New CheckBox() {chkDi1, chkDi2}
        chkTotCtrls = New CheckBox() {chkTot1, chkTot2}
        txtDiNames = New TextBox() {txtDi1Name, txtDi2Name}
        txtDiUnits = New TextBox() {txtDi1Unit, txtDi2Unit}
        txtDiOns = New TextBox() {txtDi1On, txtDi2On}
        txtDiOffs = New TextBox() {txtDi1Off, txtDi2Off}
        txtDiMultiplys = New TextBox() {txtDi1Multiply, txtDi2Multiply}
        numDiPoints = New NumericUpDown() {numDi1Point, numDi2Point}
        radDiCounters = New RadioButton() {radDi1Counter, radDi2Counter}
        radDiStatuses = New RadioButton() {radDi1Status, radDi2Status}

        bdAnalogs = New BindingSource() {BscAnalogInfo1, BscAnalogInfo2, BscAnalogInfo3, BscAnalogInfo4}
        txtAiNames = New TextBox() {txtAi1Name, txtAi2Name, txtAi3Name, txtAi4Name}
        txtAiUnits = New TextBox() {txtAi1Unit, txtAi2Unit, txtAi3Unit, txtAi4Unit}
        txtAiMaxScls = New TextBox() {txtAi1MaxScal, txtAi2MaxScal, txtAi3MaxScal, txtAi4MaxScal}
        txtAiMinScls = New TextBox() {txtAi1MinScal, txtAi2MinScal, txtAi3MinScal, txtAi4MinScal}
        ' Unlike the other analog arrays, txtAiMaxIns, txtAiMinIns and aiTypes hold only the first
        ' two analog channels, so indexes 2 and 3 are out of range for them.
        txtAiMaxIns = New TextBox() {txtAi1MaxIn, txtAi2MaxIn}
        txtAiMinIns = New TextBox() {txtAi1MinIn, txtAi2MinIn}
        numAiPoints = New NumericUpDown() {numAi1Point, numAi2Point, numAi3Point, numAi4Point}
        chkAiCtrls = New CheckBox() {chkAi1, chkAi2, chkAi3, chkAi4}
        bdAiCals = New BindingSource() {BscCalibrateInfo1, BscCalibrateInfo2, BscCalibrateInfo3, BscCalibrateInfo4}
        ' Six recording slots: bdRecItvs, recStartTime, recStopTime, recInterval and recAverage
        ' all use index 0-5 for slots 1-6.
        bdRecItvs = New BindingSource() {BscRecordITV1, BscRecordITV2, BscRecordITV3, BscRecordITV4, BscRecordITV5, BscRecordITV6}
        bdExtCals = New BindingSource() {BscExtCal1, BscExtCal2, BscExtCal3, BscExtCal4}
        bdHivCals = New BindingSource() {BscHiVolt1, BscHiVolt2, BscHiVolt3, BscHiVolt4}

        recStartTime = New DateTimePicker() {tmRecStart1, tmRecStart2, tmRecStart3, tmRecStart4, tmRecStart5, tmRecStart6}
        recStopTime = New DateTimePicker() {tmRecStop1, tmRecStop2, tmRecStop3, tmRecStop4, tmRecStop5, tmRecStop6}
        aiTypes = New ComboBox() {cbxAiType1, cbxAiType2}
        recInterval = New ComboBox() {cmbRecItv1, cmbRecItv2, cmbRecItv3, cmbRecItv4, cmbRecItv5, cmbRecItv6}
        recAverage = New ComboBox() {cmbRecAvg1, cmbRecAvg2, cmbRecAvg3, cmbRecAvg4, cmbRecAvg5, cmbRecAvg6}

        ' Each element is a late-bound cast of a binding source's current DataSource, so each
        ' source must already hold an object of the matching wrapper type when InitData runs. The
        ' arrays keep those objects, and a later assignment of a new DataSource does not change
        ' them; the CLxx setter therefore reassigns element 0 of the calibration arrays.
        mDigitalInfo = New bcDigitalInfo() {BscDigitalInfo1.DataSource, BscDigitalInfo2.DataSource}
        mAnalogInfo = New bcAnalogInfo() {BscAnalogInfo1.DataSource, BscAnalogInfo2.DataSource, BscAnalogInfo3.DataSource, BscAnalogInfo4.DataSource}
        mRecordITV = New bcRecordITV() {BscRecordITV1.DataSource, BscRecordITV2.DataSource, BscRecordITV3.DataSource, BscRecordITV4.DataSource, BscRecordITV5.DataSource, BscRecordITV6.DataSource}
        mCalInfo = New bcCalibrateInfo() {BscCalibrateInfo1.DataSource, BscCalibrateInfo2.DataSource, BscCalibrateInfo3.DataSource, BscCalibrateInfo4.DataSource}
        mExtCalInfo = New bcExtCalInfo() {BscExtCal1.DataSource, BscExtCal2.DataSource, BscExtCal3.DataSource, BscExtCal4.DataSource}
        mHivCal = New bcHiVolt() {BscHiVolt1.DataSource, BscHiVolt2.DataSource, BscHiVolt3.DataSource, BscHiVolt4.DataSource}

        Return True
    End Function

    ''' <summary>
    ''' Gets or sets the hardware configuration. Assigning it rebinds and redraws the form, so it is
    ''' how a new configuration reaches the screen.
    ''' </summary>
    Public Property CLxx() As ML2000
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As ML2000)
            Dim chartBmp As Bitmap

            mHwConfig = value
            ' A BindingSource given a Type exposes that type's properties with no items, so bound
            ' controls keep their bindings but show no data.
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
                BscExtCal1.DataSource = GetType(bcExtCalInfo)
                BscExtCal2.DataSource = GetType(bcExtCalInfo)
                BscExtCal3.DataSource = GetType(bcExtCalInfo)
                BscExtCal4.DataSource = GetType(bcExtCalInfo)
                BscHiVolt1.DataSource = GetType(bcHiVolt)
                BscHiVolt2.DataSource = GetType(bcHiVolt)
                BscHiVolt3.DataSource = GetType(bcHiVolt)
                BscHiVolt4.DataSource = GetType(bcHiVolt)
            Else
                ' Each wrapper takes a fixed row of a named page table, so the tables need at
                ' least 6 rows in Record_ITV, 4 in Analog_Info, Cal_Info, ExtCal_Info and
                ' HiVolt_Info, 2 in Digital_Info and 1 in the rest. A shorter table makes the row
                ' index throw. Slot or channel n uses row n-1, e.g. BscRecordITV3 wraps Record_ITV
                ' row 2.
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
                BscExtCal1.DataSource = New bcExtCalInfo(mHwConfig.GetPageDT("ExtCal_Info").Rows(0))
                BscExtCal2.DataSource = New bcExtCalInfo(mHwConfig.GetPageDT("ExtCal_Info").Rows(1))
                BscExtCal3.DataSource = New bcExtCalInfo(mHwConfig.GetPageDT("ExtCal_Info").Rows(2))
                BscExtCal4.DataSource = New bcExtCalInfo(mHwConfig.GetPageDT("ExtCal_Info").Rows(3))
                BscHiVolt1.DataSource = New bcHiVolt(mHwConfig.GetPageDT("HiVolt_Info").Rows(0))
                BscHiVolt2.DataSource = New bcHiVolt(mHwConfig.GetPageDT("HiVolt_Info").Rows(1))
                BscHiVolt3.DataSource = New bcHiVolt(mHwConfig.GetPageDT("HiVolt_Info").Rows(2))
                BscHiVolt4.DataSource = New bcHiVolt(mHwConfig.GetPageDT("HiVolt_Info").Rows(3))
                ' Runs only after every source above has been reassigned, and only when a
                ' configuration is present.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If
            ' draw table Info
            chartBmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ' The bitmap matches picBoxRec's current size, and drawTableRec runs before
            ' brushItvRec on that same bitmap.
            drawTableRec(chartBmp)
            brushItvRec(chartBmp)

            ' These two tabs are removed on every assignment, whatever the configuration holds.
            tabMain.Controls.Remove(NetworkTab)
            tabMain.Controls.Remove(UploadTab)

            ' With no current channel, the read, write, clock, refresh, log, serial and command
            ' controls listed here are disabled, and the Monitor and Calibrate tabs are removed.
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

                tabMain.Controls.Remove(MonitorTab)
                tabMain.Controls.Remove(CalibrateTab)
            Else
                lbLogger.Visible = True
                lbTableName.Visible = True

                ' The Calibrate tab stays only when this file exists in the process's current
                ' directory, which is the working directory and not necessarily the program's
                ' folder.
                If Not IO.File.Exists(My.Computer.FileSystem.CurrentDirectory & "\calibration_wisco_ai2695742.bin") Then
                    tabMain.Controls.Remove(CalibrateTab)
                End If
            End If

            ' The window title and the About menu both follow mSystem.Model_Name, the same value
            ' that picks which analog types are removed below.
            Me.Text = mSystem.Model_Name
            mnAbout.Text = "About " & mSystem.Model_Name & " Utility"
            ' The create panel and chkRemain are hidden and the status text is cleared on every
            ' assignment.
            pnlCreate.Visible = False
            chkRemain.Visible = False
            tlsLabel.Text = ""

            ' bdAiCals(0), bdExtCals(0) and bdHivCals(0) are BscCalibrateInfo1, BscExtCal1 and
            ' BscHiVolt1, whose DataSource objects may have just been replaced. Element 0 is
            ' therefore read again before the text boxes are filled, while the other elements keep
            ' the objects captured by InitData.
            mCalInfo(0) = bdAiCals(0).DataSource
            mExtCalInfo(0) = bdExtCals(0).DataSource
            mHivCal(0) = bdHivCals(0).DataSource

            ' Zero values for the 100 mV to 2 V ranges come from the calibration record, those for
            ' 5, 10 and 30 V from the high-voltage record's Zero1 to Zero3, and the remaining
            ' range from the external record; all come from the index 0 records only.
            txtZero100mV.Text = mCalInfo(0).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(0).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(0).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(0).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(0).Zero1
            txtZero10V.Text = mHivCal(0).Zero2
            txtZero30V.Text = mHivCal(0).Zero3
            txtZeroOther.Text = mExtCalInfo(0).Zero

            ' Span boxes use the same source for each range as the zero boxes above, e.g. 10 V
            ' reads Span2 from the high-voltage record.
            txtSpan100mV.Text = mCalInfo(0).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(0).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(0).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(0).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(0).Span1
            txtSpan10V.Text = mHivCal(0).Span2
            txtSpan30V.Text = mHivCal(0).Span3
            txtSpanOther.Text = mExtCalInfo(0).Span

            ' The current and resistor-offset boxes also come from the index 0 external
            ' calibration record.
            txtCurrExe.Text = mExtCalInfo(0).Current_Execute
            txtResOffset.Text = mExtCalInfo(0).Resistor_Offset

            ' The loop covers the two type combo boxes in aiTypes. Items.Remove matches by Equals,
            ' so each text must match an item exactly, dashes and spaces included, and a text that
            ' is not in the list is ignored. Model names other than ML2100 and ML2000 leave the
            ' lists untouched.
            For i = 0 To 1
                If mSystem.Model_Name = "ML2100" Then
                    aiTypes(i).Items.Remove("--- THERMOCOUPLE ---")
                    aiTypes(i).Items.Remove("Thermocouple Type R")
                    aiTypes(i).Items.Remove("Thermocouple Type S")
                    aiTypes(i).Items.Remove("Thermocouple Type K")
                    aiTypes(i).Items.Remove("Thermocouple Type E")
                    aiTypes(i).Items.Remove("Thermocouple Type J")
                    aiTypes(i).Items.Remove("Thermocouple Type T")
                    aiTypes(i).Items.Remove("Thermocouple Type B")

                    aiTypes(i).Items.Remove("------- VOLTAGE -------")
                    aiTypes(i).Items.Remove("Voltage Range 0-80 mV")
                    aiTypes(i).Items.Remove("Voltage Range 0-150 mV")
                    aiTypes(i).Items.Remove("Voltage Range 0-1 V")
                    aiTypes(i).Items.Remove("Voltage Range 0-5 V")
                    aiTypes(i).Items.Remove("Voltage Range 0-10 V")
                    aiTypes(i).Items.Remove("Voltage Range 0-15 V")
                    aiTypes(i).Items.Remove("Voltage Range 0-30 V")

                    aiTypes(i).Items.Remove("------- CURRENT -------")
                    aiTypes(i).Items.Remove("Current Range 4-20 mA")
                    aiTypes(i).Items.Remove("Current Range 0-20 mA")

                    ' These form-wide settings do not depend on i, so both passes set the same
                    ' values. SelectedIndex 2 needs at least three items in cbxGain.
                    lbAmbient.Visible = False
                    txtAmbtVal.Visible = False
                    numChannel.Value = 1
                    cbxGain.SelectedIndex = 2
                    cbxGain.Enabled = False

                ElseIf mSystem.Model_Name = "ML2000" Then
                    ' The ML2000 branch removes the RTD and resistor entries, while the ML2100
                    ' branch removes the thermocouple, voltage and current groups.
                    aiTypes(i).Items.Remove("----------- RTD -----------")
                    aiTypes(i).Items.Remove("RTD Type CU 10")
                    aiTypes(i).Items.Remove("RTD Type PT 100")
                    aiTypes(i).Items.Remove("RTD Type PT 1000")
                    aiTypes(i).Items.Remove("RTD Type JPT 100")

                    aiTypes(i).Items.Remove("------- RESISTOR -------")
                    aiTypes(i).Items.Remove("Resistor Range 0-600 Ohm")
                    aiTypes(i).Items.Remove("Resistor Range 0-1200 Ohm")
                    aiTypes(i).Items.Remove("Resistor Range 0-4000 Ohm")

                    ' Lowering Maximum clamps a larger current value, e.g. a Value of 4 becomes 2.
                    numChannel.Maximum = 2

                    grpVolt.Enabled = False
                End If
            Next
            ' Removing the items above a selected type moves the selection, and its
            ' SelectedIndexChanged fills the type's default ranges and unit; the module's own
            ' values are filled in again.
            GetFromNonBindingData()
        End Set
    End Property

End Class
