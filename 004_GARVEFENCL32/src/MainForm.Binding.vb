' Connects the main form to a hardware configuration object. InitData groups the designer controls
' into indexed arrays, and assigning the CL32 property wraps rows of the configuration's page
' tables in typed row objects and sets them as the binding sources' data. GetFromNonBindingData
' then copies the values that are not bound, such as day and hour bit masks, schedule times and
' tag settings, into checkboxes, pickers and text boxes. The setter also adjusts captions by model
' name, draws the record schedule bitmap, and enables or removes device features depending on
' whether a channel is open. InitData must run before the first assignment, because the setter and
' GetFromNonBindingData index the arrays it fills.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.IO
Imports MELVANEX.bpZaldedorMethods.ZaldedorConstants
Imports MELVANEX.bpZaldedorMethods
Imports MELVANEX.bpGarveFen
Imports MELVANEX.ModelConfig


#End Region

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

#Region "Properties"

  ''' <summary>
  ''' Shared read-only caption text, so it is the same for every form instance.
  ''' </summary>
  Public Shared ReadOnly ProgramName As String = "Zaldedor CL29 Utility"

  ''' <summary>
  ''' Declared WithEvents so that handlers with Handles clauses follow whichever CL32 object the
  ''' property setter stores here.
  ''' </summary>
  Private WithEvents mHwConfig As CL32

  Private mProtocol As New MELVANEX.ZaldedorProtocol

  Private gMax_Rec_Size As Short = 52

  Private gConterDataType As Integer = 0

  ''' <summary>
  ''' Standard numeric format strings for zero to three decimal places; the index equals the digit
  ''' count, so a point value of 2 selects "F2".
  ''' </summary>
  Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
  Private __RecSize As Short = 47

#End Region

#Region "Function"


  ''' <summary>
  ''' Fills every control array by channel or bit index and adds an Upload item to the tool menu. It
  ''' always returns True. Each call adds another menu item, so it is meant to run once per form.
  ''' </summary>
  Public Function InitData(ByVal xGarvefen As MELVANEX.bpGarveFen, ByVal xModelConfig As MELVANEX.ModelConfig) As Boolean

    mGarveFen = xGarvefen
    mModelConfig = xModelConfig
    ' Array order is the bit position or channel index used by GetFromNonBindingData and the CL32
    ' setter. The setter reads these arrays, so InitData must run before CL32 is assigned.
    chkRecWeeks = {chkRecSun, chkRecMon, chkRecTue, chkRecWed, chkRecThu, chkRecFri, chkRecSat}
    chkUplWeeks = {chkUplSun, chkUplMon, chkUplTue, chkUplWed, chkUplThu, chkUplFri, chkUplSat}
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
    bdRecItvs = {BscRecordITV1, BscRecordITV2, BscRecordITV3, BscRecordITV4, BscRecordITV5, BscRecordITV6}
    recStartTime = {tmRecStart1, tmRecStart2, tmRecStart3, tmRecStart4, tmRecStart5, tmRecStart6}
    recStopTime = {tmRecStop1, tmRecStop2, tmRecStop3, tmRecStop4, tmRecStop5, tmRecStop6}
    recInterval = {cmbRecItv1, cmbRecItv2, cmbRecItv3, cmbRecItv4, cmbRecItv5, cmbRecItv6}
    recAverage = {cmbRecAvg1, cmbRecAvg2, cmbRecAvg3, cmbRecAvg4, cmbRecAvg5, cmbRecAvg6}
    chkTagEn = {chkTotal1En, chkTotal2En, chkBattEn, chkSignalEn}
    txtTagNames = {txtTotalName1, txtTotalName2, txtBattName, txtSignalName}
    TotalGrp = {grpTotal1, grpTotal2}
    DiPoint = {numDi1Point, numDi2Point}
    TotalValTxt = {txtTotal1Value, txtTotal2Value}
    bdTagInfo = {BscTagInfo1, BscTagInfo2, BscTagInfo3, BscTagInfo4}
    ' The item is created at run time and wired to mnUpload_Click through AddressOf, not through a
    ' designer Handles clause.
    mnMainTool.DropDownItems.Add("Upload", Nothing, AddressOf mnUpload_Click)
    Return True

  End Function

  ''' <summary>
  ''' Render Database to BindingSouce
  ''' </summary>
  ''' <value>Database</value>
  Public Property CL32 As CL32
    Get
      Return mHwConfig
    End Get
    Set(value As CL32)
      ' The field is stored before anything is bound, so the getter already returns the new object
      ' while the binding code below runs.
      mHwConfig = value
      ' With Nothing, each binding source gets a Type as its data source. Bound controls then know
      ' the properties but have no row to show.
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
        BscTagInfo1.DataSource = GetType(bcTagInfo)
        BscTagInfo2.DataSource = GetType(bcTagInfo)
        BscTagInfo3.DataSource = GetType(bcTagInfo)
        BscTagInfo4.DataSource = GetType(bcTagInfo)
      Else
        ' Row indices are fixed: Record_ITV needs six rows, Digital_Info two, Analog_Info and
        ' Cal_Info four, and the other pages at least one. A table with fewer rows throws here,
        ' and the exception leaves the setter.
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
        ' Only the tag rows have their failures swallowed. If a row is absent, the sources set
        ' before the failure keep their new rows and the rest keep their previous data source.
        Try
          BscTagInfo1.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(0))
          BscTagInfo2.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(1))
          BscTagInfo3.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(2))
          BscTagInfo4.DataSource = New bcTagInfo(mHwConfig.GetPageDT("TagInfo").Rows(3))
        Catch
        End Try

        ' Runs after every DataSource is set, because GetFromNonBindingData casts each source to
        ' its row type.
        RefreshAllBindingSource()
        GetFromNonBindingData()
      End If

      ' Captions change only for the two model names tested. Any other name leaves the previous
      ' captions in place.
      If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
        Me.Text = "CL29 Utility"
        mnAbout.Text = "About CL29 Utility"
        gpbAi4Input.Text = "Pressure"
        lbAi4Monitor.Text = "Pressure"
      ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
        Me.Text = "CL32 Utility"
        mnAbout.Text = "About CL32 Utility"
        gpbAi4Input.Text = "AI4"
        lbAi4Monitor.Text = "Analog Input 4"
      End If
      ' The bitmap is sized to the picture box at this moment, and both helpers draw into it in
      ' this order.
      Dim Bitmap_Rec As New Bitmap(picBoxRec.Width, picBoxRec.Height)
      drawTableRec(Bitmap_Rec)
      brushItvRec(Bitmap_Rec)
      ' Without an open channel, every read, write, clock and command control is disabled, and the
      ' Monitor and Calibrate tabs are taken out of tabMain. Nothing in this setter puts them
      ' back.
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
        ' CurrentDirectory is the process working directory, not necessarily the executable's
        ' folder. The Calibrate tab stays only if the named file is found there.
        If File.Exists(My.Computer.FileSystem.CurrentDirectory & "\calibration_zaldedor_ai2695742.bin") = False Then
          tabMain.Controls.Remove(CalibrateTab)
        End If
      End If


      pnlCreate.Visible = False
      chkRemain.Visible = False
      tlsLabel.Text = ""

      ' The zero and span boxes show only the first analog channel's calibration record; channels
      ' 2 to 4 are not displayed here.
      txtZero100mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
      txtZero500mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
      txtZero1V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
      txtZero2V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString

      txtSpan100mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
      txtSpan500mV.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
      txtSpan1V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
      txtSpan2V.Text = CType(bdAiCals(0).DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString

      ' The pressure zero and span come from the single AICal_Info row, not from the per-channel
      ' calibration rows.
      txtZeroPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4.ToString
      txtSpanPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_4.ToString

      ' The combo index is chosen from the first channel's Type code. A code matching neither
      ' constant leaves the current selection unchanged.
      If CType(bdAnalogs(0).DataSource, bcAnalogInfo).Type = &H3C Then
        cbxAiType.SelectedIndex = 0
      ElseIf CType(bdAnalogs(0).DataSource, bcAnalogInfo).Type = &H2B Then
        cbxAiType.SelectedIndex = 1
      End If
    End Set
  End Property

  ''' <summary>
  ''' Copies row values the binding sources do not display into their controls. It is called from
  ''' the setter after binding, and every source must hold a row object, not a Type, or the casts
  ''' fail.
  ''' </summary>
  Private Sub GetFromNonBindingData()
    txtWrSerial.Text = CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
    txtTableName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
    ' An empty stored table name makes the label show a default built from a prefix, the model
    ' name and the serial number; with serial "123" the result ends in "_123". A model name
    ' matching neither case leaves the label unchanged.
    If txtTableName.Text = "" Then
      If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
        lbTableName.Text = "wsv_log_CL29_" & CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
      ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
        lbTableName.Text = "wsv_log_CL32_" & CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
      End If
    Else
      lbTableName.Text = txtTableName.Text
    End If
    txtHostName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
    numPort.Value = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port
    txtPath.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Path
    txtGroupName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
    txtGroupKey.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
    txtTableName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
    txtDeviceName.Text = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name

    ' The loop is bounded by __DI_NUM, so the digital arrays built in InitData must have at least
    ' that many entries; the same holds for __AI_NUM below.
    For i As Integer = 0 To __DI_NUM - 1
      txtDiNames(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Name
      txtDiUnits(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Unit
      numDiPoints(i).Value = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Point
      txtDiMultiplys(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Multiply.ToString
      txtDiOffs(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_Off
      txtDiOns(i).Text = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_On
      chkDiCtrls(i).Checked = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Control

      ' Type 0 marks the input as a counter and shows its totalizer group; type 1 marks it as a
      ' status input and hides the group. Other values change neither.
      Select Case CByte(CType(bdDiInfos(i).DataSource, bcDigitalInfo).Type)
        Case 0
          radDiCounters(i).Checked = True
          radDiStatuses(i).Checked = False
          TotalGrp(i).Visible = True
        Case 1
          radDiCounters(i).Checked = False
          radDiStatuses(i).Checked = True
          TotalGrp(i).Visible = False
      End Select
    Next

    For i As Integer = 0 To __AI_NUM - 1
      chkAiCtrls(i).Checked = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Control
      txtAiNames(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Name
      txtAiUnits(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Unit
      numAiPoints(i).Value = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Point
      txtAiMaxScls(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Output.ToString
      txtAiMinScls(i).Text = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Output.ToString
    Next

    txtVersion.Text = CType(BscSystemInfo.DataSource, bcSystemInfo).FW_Version

    '==================Record Control==========================

    ''Record Day of Week

    Dim j As UShort = 0
    ' Bit n of the mask drives the nth checkbox in chkRecWeeks. For example, &H41 sets bits 0 and
    ' 6, so only the first and seventh boxes end up checked.
    Dim rec_day As UShort = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Day_Week

    For Each Rec_wk In chkRecWeeks
      ' Masking the index with &HF keeps the shift count within 0 to 15; with seven boxes it runs
      ' 0 to 6.
      Rec_wk.Checked = ((rec_day >> (j And &HFUS)) And &H1) <> 0
      j += 1US
    Next

    'Upload Day of Week

    j = 0
    Dim upl_day As UShort = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Day_Week

    For Each Upl_wk In chkUplWeeks
      Upl_wk.Checked = ((upl_day >> (j And &HFUS)) And &H1) <> 0
      j += 1US
    Next

    'Record Hour of Day
    Dim k As UShort = 0
    ' The hour mask works the same way over 24 bits. For example, &H800001 checks only chkRec00
    ' and chkRec23.
    Dim rechr_day As UInteger = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Hour_Day

    For Each Rec_hr In chkRecHours
      Rec_hr.Checked = ((rechr_day >> (k) And &H1UL) <> 0)
      k += 1US
    Next

    'Upload Hour of Day
    k = 0
    Dim uplhr_day As UInteger = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Hour_Day

    For Each Upl_hr In chkUplHours
      Upl_hr.Checked = ((uplhr_day >> (k) And &H1UL) <> 0)
      k += 1US
    Next

    ' The stored mode is used directly as the list index, so it must lie within the item range of
    ' the combo box.
    RecordMode.SelectedIndex = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Mode
    UploadMode.SelectedIndex = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Mode
    ' Setting Value outside the control's Minimum and Maximum throws, and the catch falls back to
    ' 1 instead of stopping the refresh.
    Try
      numTotalRec.Value = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Total
    Catch
      numTotalRec.Value = 1
    End Try
    Try
      numTotalUpl.Value = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Total
    Catch
      numTotalUpl.Value = 1
    End Try

    'ITV Record

    For i As Integer = 0 To 5
      ' Only the hour and minute are meaningful; they are placed on today's date with seconds set
      ' to zero. For example, Start_Hour 8 and Start_Minute 30 give today at 08:30:00. An hour or
      ' minute outside the Date range throws and is not caught.
      recStartTime(i).Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Hour, CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Minute, 0)
      recStopTime(i).Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Hour, CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Minute, 0)
      ' The stored interval code is turned into combo box text by SampToCombobox. The same
      ' conversion is used for the upload interval below.
      recInterval(i).Text = SampToCombobox(CType(bdRecItvs(i).DataSource, bcRecordITV).Interval)
      recAverage(i).Text = CType(bdRecItvs(i).DataSource, bcRecordITV).Average.ToString
    Next
    cmbUplItv.Text = SampToCombobox(CType(BscUploadITV.DataSource, bcUploadITV).Interval)

    ' A ctrl value of 1 checks the box, and any other value clears it. If an exception occurs, for
    ' example because a tag source still holds a Type after the setter's swallowed failure, the
    ' loop stops and the remaining tags keep their previous display.
    Try
      For i As Integer = 0 To 3
        If CType(bdTagInfo(i).DataSource, bcTagInfo).ctrl = 1 Then
          chkTagEn(i).Checked = True
        Else
          chkTagEn(i).Checked = False
        End If
        txtTagNames(i).Text = CType(bdTagInfo(i).DataSource, bcTagInfo).name
      Next
    Catch
    End Try
  End Sub

#End Region

End Class
