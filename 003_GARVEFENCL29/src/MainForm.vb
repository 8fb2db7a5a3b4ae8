' Desktop form that shows and edits the configuration of a data logger. InitData runs first and
' gathers the designer's controls into arrays indexed by channel, day, hour or slot. Assigning the
' CL29 property then binds each BindingSource to a wrapper around one row of a named page table
' from the hardware object. After binding, it copies the values that are not data-bound into their
' controls. It also adapts captions, buttons and tabs to the model name, the channel state and the
' presence of a calibration file.
Imports System.IO
Imports System.ComponentModel
Imports MELVANEX

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so other code can read the title without a form instance.
    ''' </summary>
    Public Shared ReadOnly ProgramName As String = "Zaldedor CL29 Utility"

  ''' <summary>
  ''' InitializeComponent creates the controls that InitData later groups into arrays, so the form
  ''' must be constructed before InitData is called.
  ''' </summary>
  Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Declared WithEvents so that methods with Handles clauses can receive events raised by the
  ''' hardware object; it is replaced whenever the CL29 property is set.
  ''' </summary>
  Private WithEvents mHwConfig As CL29

  Private mProtocol As New ZaldedorProtocol

  ''' <summary>
  ''' Standard .NET numeric format strings for zero to three decimal places, in that order, so an
  ''' index 0 to 3 picks a format with that many decimals.
  ''' </summary>
  Private Format_Point As String() = {"F0", "F1", "F2", "F3"}
  Private gMax_Rec_Size As Integer = 52
  Private gConterDataType As Integer = 0
  Private mDownloadRecordSize As Integer = 47
  Private mClientCnt As Integer = 0
  ''' <summary>
  ''' Help file name, relative to wherever the caller resolves it.
  ''' </summary>
  Private InitialFileHelp As String = "CL29 Utility.pdf"

#Region "Public functions"

  ''' <summary>
  ''' Must run before the CL29 property is set: the setter and GetFromNonBindingData index these
  ''' arrays, and each array is ordered so that element i pairs with channel, day, hour or slot i.
  ''' It always returns True.
  ''' </summary>
  Public Function InitData(ByVal xGarvefen As bpGarveFen,
                           ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        ' Day arrays start at Sunday, so element n matches bit n of the day masks decoded in
        ' GetFromNonBindingData.
        chkRecWeeks = {chkRecSun, chkRecMon, chkRecTue, chkRecWed, chkRecThu, chkRecFri, chkRecSat}
        chkUplWeeks = {chkUplSun, chkUplMon, chkUplTue, chkUplWed, chkUplThu, chkUplFri, chkUplSat}
        ' Element n is hour n (00 to 23), matching bit n of the 32-bit hour masks.
        chkRecHours = {chkRec00, chkRec01, chkRec02, chkRec03, chkRec04, chkRec05, chkRec06, chkRec07, _
                                    chkRec08, chkRec09, chkRec10, chkRec11, chkRec12, chkRec13, chkRec14, chkRec15, _
                                    chkRec16, chkRec17, chkRec18, chkRec19, chkRec20, chkRec21, chkRec22, chkRec23}
        chkUplHours = {chkUpl00, chkUpl01, chkUpl02, chkUpl03, chkUpl04, chkUpl05, chkUpl06, chkUpl07, _
                                    chkUpl08, chkUpl09, chkUpl10, chkUpl11, chkUpl12, chkUpl13, chkUpl14, chkUpl15, _
                                    chkUpl16, chkUpl17, chkUpl18, chkUpl19, chkUpl20, chkUpl21, chkUpl22, chkUpl23}
        bdDiInfos = {BscDigitalInfo1, BscDigitalInfo2}
        chkDiCtrls = {chkDi1, chkDi2}
        txtDiNames = {txtDi1Name, txtDi2Name}
        txtDiUnits = {txtDi1Unit, txtDi2Unit}
        txtDiOns = {txtDi1On, txtDi2On}
        txtDiOffs = {txtDi1Off, txtDi2Off}
        txtDiMultiplys = {txtDi1Multiply, txtDi2Multiply}
        numDiPoints = {numDi1Point, numDi2Point}
        radDiCounters = {radDi1Counter, radDi2Counter}
        radDiStatuses = {radDi1Status, radDi2Status}
        bdAnalogs = {BscAnalogInfo1, BscAnalogInfo2, BscAnalogInfo3, BscAnalogInfo4}
        txtAiNames = {txtAi1Name, txtAi2Name, txtAi3Name, txtAi4Name}
        txtAiUnits = {txtAi1Unit, txtAi2Unit, txtAi3Unit, txtAi4Unit}
        txtAiMaxScls = {txtAi1MaxScal, txtAi2MaxScal, txtAi3MaxScal, txtAi4MaxScal}
        txtAiMinScls = {txtAi1MinScal, txtAi2MinScal, txtAi3MinScal, txtAi4MinScal}
        numAiPoints = {numAi1Point, numAi2Point, numAi3Point, numAi4Point}
        chkAiCtrls = {chkAi1, chkAi2, chkAi3, chkAi4}
        bdAiCals = {BscCalibrateInfo1, BscCalibrateInfo2, BscCalibrateInfo3, BscCalibrateInfo4}
        ' Six record-interval slots; recStartTime, recStopTime, recInterval and recAverage use the
        ' same slot order.
        bdRecItvs = {BscRecordITV1, BscRecordITV2, BscRecordITV3, BscRecordITV4, _
                                            BscRecordITV5, BscRecordITV6}
        recStartTime = {tmRecStart1, tmRecStart2, tmRecStart3, tmRecStart4, _
                 tmRecStart5, tmRecStart6}
        recStopTime = {tmRecStop1, tmRecStop2, tmRecStop3, tmRecStop4, _
                 tmRecStop5, tmRecStop6}
        recInterval = {cmbRecItv1, cmbRecItv2, cmbRecItv3, cmbRecItv4, _
                 cmbRecItv5, cmbRecItv6}
        recAverage = {cmbRecAvg1, cmbRecAvg2, cmbRecAvg3, cmbRecAvg4, _
         cmbRecAvg5, cmbRecAvg6}
        ' Four tag entries: two totals, battery and signal, in the same order as TagName and
        ' bdTagInfo.
        chkTagEn = {chkTotal1En, chkTotal2En, chkBattEn, chkSignalEn}
        TagName = {txtTotalName1, txtTotalName2, txtBattName, txtSignalName}

        TotalGrp = {grpTotal1, grpTotal2}
        ' Holds the same two controls as numDiPoints.
        DiPoint = {numDi1Point, numDi2Point}
        TotalValTxt = {txtTotal1Value, txtTotal2Value}
        bdTagInfo = {BscTagInfo1, BscTagInfo2, BscTagInfo3, BscTagInfo4}
        ' Adds a menu entry on every call, so calling InitData twice gives two Upload entries.
        mnMainTool.DropDownItems.Add("Upload", Nothing, AddressOf mnUpload_Click)
        Return True
    End Function

    ''' <summary>
    ''' The setter either clears the bindings (Nothing) or binds them to the hardware pages, then
    ''' refreshes captions, the chart, button states and the calibration fields.
    ''' </summary>
    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL29)
            mHwConfig = value
            If mHwConfig Is Nothing Then
                ' Binding to a Type instead of an object gives the bound controls the property
                ' schema with no data item.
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
                BscTagInfo1.DataSource = GetType(bcTagInfo)
                BscTagInfo2.DataSource = GetType(bcTagInfo)
                BscTagInfo3.DataSource = GetType(bcTagInfo)
                BscTagInfo4.DataSource = GetType(bcTagInfo)
            Else

                ' Each page table must hold enough rows for the indexes used: six for Record_ITV,
                ' two for Digital_Info, four each for Analog_Info, Cal_Info and TagInfo, and one
                ' for the other pages; otherwise Rows(n) throws.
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
                BscTagInfo1.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(0))
                BscTagInfo2.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(1))
                BscTagInfo3.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(2))
                BscTagInfo4.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(3))

                ' Refresh binding source
                RefreshAllBindingSource()
                ' Get from non-binding data
                GetFromNonBindingData()
            End If

            'word in about window changes
            If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                ' Only the two recognised model names change the captions; any other name keeps
                ' the previous title and AI4 labels.
                Me.Text = "CL29 Utility"
                mnAbout.Text = "About CL29 Utility"
                ' The fourth analog input is labelled as pressure for this model and as a generic
                ' AI4 for the other.
                gpbAi4Input.Text = "Pressure"
                lbAi4Monitor.Text = "Pressure"
            ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                Me.Text = "CL32 Utility"
                mnAbout.Text = "About CL32 Utility"
                gpbAi4Input.Text = "AI4"
                lbAi4Monitor.Text = "Analog Input 4"
            End If

            ' The record schedule chart is drawn in two passes: the table grid first, then
            ' brushItvRec fills the interval slots on the same bitmap.
            Dim Newbmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(Newbmp)
            brushItvRec(Newbmp)

            ' With no communication channel, every action that talks to the device is disabled and
            ' the Monitor and Calibrate tabs are removed; nothing shown here adds them back.
            If (mHwConfig.CurrentChannel Is Nothing) Then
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
                ' The Calibrate tab stays only if this file exists in the current working
                ' directory, so the result depends on where the program is started from.
                Dim Path As String = My.Computer.FileSystem.CurrentDirectory + "\calibration_zaldedor_ai2695742.bin"
                If Not (File.Exists(Path)) Then
                    tabMain.Controls.Remove(CalibrateTab)
                End If
            End If

            ' The create panel and its checkbox are hidden every time a configuration is loaded.
            pnlCreate.Visible = False
            chkRemain.Visible = False

            'clear bottom message
            tlsLabel.Text = ""

            'load ai calibration value
            txtZero100mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
            ' All eight range calibration fields come from the first calibration entry only;
            ' entries 1 to 3 are bound but not shown here.
            txtZero500mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
            txtZero1V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
            txtZero2V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString
            txtSpan100mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
            txtSpan500mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
            txtSpan1V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
            txtSpan2V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString

            ' Zero and span values for the pressure input come from the separate AICal_Info page.
            txtZeroPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4.ToString
            txtSpanPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_4.ToString

            'ai type configuration
            If CType(bdAnalogs(0).DataSource, bcAnalogInfo).Type = EPhysicalStype.AI_CURRENT_MA Then
                ' Index 0 is current input and index 1 is 0-5 V input; any other type leaves the
                ' previous selection.
                cbxAiType.SelectedIndex = 0
            ElseIf CType(bdAnalogs(0).DataSource, bcAnalogInfo).Type = EPhysicalStype.AI_VOLTAGE_0_5V Then
                cbxAiType.SelectedIndex = 1
            End If

    End Set
    End Property

  ''' <summary>
  ''' Copies the values that have no data binding from the bound wrapper objects into their
  ''' controls. It must run after the BindingSources hold real objects, because each cast here
  ''' expects an instance, not a Type.
  ''' </summary>
  Private Sub GetFromNonBindingData()
    txtWrSerial.Text = CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number

    txtTableName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
    ' With no stored table name, the label shows a default built from the model and serial, e.g.
    ' serial 1234 gives "wsv_log_CL29_1234"; other model names leave the label unchanged.
    If (txtTableName.Text = "") Then
            If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                lbTableName.Text = "wsv_log_CL29_" + CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
            ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                lbTableName.Text = "wsv_log_CL32_" + CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
            End If
        Else
            lbTableName.Text = txtTableName.Text
        End If



    txtHostName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
    ' NumericUpDown.Value throws if the stored port lies outside the control's Minimum to Maximum
    ' range.
    numPort.Value = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port
    txtPath.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Path
    txtGroupName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
    txtGroupKey.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
    ' Sets the same text as earlier in this method; the label decision above has already been
    ' made.
    txtTableName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
    txtDeviceName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name

    'prepeare for record ctrl and upload ctrl data
    Dim i As Integer


    ' Each digital input's controls are filled from its own bound entry, using the arrays ordered
    ' in InitData.
    For i = 0 To __DI_NUM - 1
      txtDiNames(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Name
      txtDiUnits(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Unit
      numDiPoints(i).Value = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Point
      'NO DECIMAL NUMBER FOR DIGITAL INPUT
      txtDiMultiplys(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Multiply.ToString
      txtDiOffs(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_Off
      txtDiOns(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_On
      chkDiCtrls(i).Checked = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Control
      ' Type 0 means counter and shows the matching totaliser group; type 1 means status and hides
      ' it; any other value leaves the radio buttons and group as they were.
      Dim bcType As Byte = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Type

      If bcType = 0 Then
        radDiCounters(i).Checked = True
        radDiStatuses(i).Checked = False
        TotalGrp(i).Visible = True
      ElseIf bcType = 1 Then
        radDiCounters(i).Checked = False
        radDiStatuses(i).Checked = True
        TotalGrp(i).Visible = False
      End If


    Next

    ' The same per-channel copy for the four analog inputs; scale limits are shown as plain text.
    For i = 0 To __AI_NUM - 1
      chkAiCtrls(i).Checked = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Control
      txtAiNames(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Name
      txtAiUnits(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Unit
      numAiPoints(i).Value = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Point
      txtAiMaxScls(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Output.ToString
      txtAiMinScls(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Output.ToString
    Next

    txtVersion.Text = CType(BscSystemInfo.DataSource, bcSystemInfo).FW_Version

    Dim dayBit As UInt16 = 0
    ' Bit n of the mask is day n starting at Sunday; for example a mask of &H41 (bits 0 and 6)
    ' checks only Sunday and Saturday.
    Dim dayMask As UInt16 = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Day_Week

    For Each chkBox As CheckBox In chkRecWeeks
      ' The shift count is kept within 0 to 15 by the And, and the nonzero-or-zero result of the
      ' And with &H1 becomes the checkbox state.
      chkBox.Checked = (dayMask >> (dayBit And &HF)) And &H1
      dayBit += 1
    Next

    dayBit = 0
    dayMask = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Day_Week

    For Each chkBox As CheckBox In chkUplWeeks
      chkBox.Checked = (dayMask >> (dayBit And &HF)) And &H1
      dayBit += 1
    Next

    Dim hourBit As UInt16 = 0
    ' Bit n of the 32-bit mask is hour n; for example &HFF00 checks hours 08 through 15.
    Dim hourMask As UInt32 = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Hour_Day
    For Each chkBox As CheckBox In chkRecHours
      chkBox.Checked = (hourMask >> hourBit) And &H1
      hourBit += 1
    Next

    hourBit = 0
    hourMask = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Hour_Day
    For Each chkBox As CheckBox In chkUplHours
      chkBox.Checked = (hourMask >> hourBit) And &H1
      hourBit += 1
    Next

    ' The stored mode is used directly as the list index, so a value outside the combo's item
    ' range throws.
    RecordMode.SelectedIndex = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Mode
    UploadMode.SelectedIndex = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Mode
    numTotalRec.Value = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Total
    numTotalUpl.Value = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Total

    Dim iRecITV As Integer

    For iRecITV = 0 To 5
      ' Only the hour and minute matter; today's date just makes a valid DateTime, and the
      ' constructor throws for an hour above 23 or a minute above 59.
      recStartTime(iRecITV).Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Start_Hour, CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Start_Minute, 0)
      recStopTime(iRecITV).Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Stop_Hour, CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Stop_Minute, 0)
      ' The raw interval goes through SampToCombobox, which turns it into the combo's text; the
      ' average is shown as its number.
      recInterval(iRecITV).Text = SampToCombobox(CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Interval)
      recAverage(iRecITV).Text = CType(bdRecItvs(iRecITV).DataSource, bcRecordITV).Average.ToString
    Next

    ' The upload interval uses the same conversion as the record intervals.
    cmbUplItv.Text = SampToCombobox(CType(BscUploadITV.DataSource, bcUploadITV).Interval)

    For i = 0 To 3
      ' Any ctrl value of 1 or more counts as enabled; 0 disables the tag.
      If CType(bdTagInfo(i).DataSource, bcTagInfo).ctrl >= 1 Then
        chkTagEn(i).Checked = True
      Else
        chkTagEn(i).Checked = False
      End If

      TagName(i).Text = CType(bdTagInfo(i).DataSource, bcTagInfo).name

    Next
  End Sub

#End Region
End Class
