' Moves setup data between the configuration records held by the form's BindingSources and form
' controls that are not data-bound. GetFromNonBindingData casts each DataSource into a form field
' such as mNetwork, mDigitalInfo, mAnalogInfo or mRecordCtrl, then fills text boxes, check boxes
' and pickers from those fields. SetToNonBindingData writes the controls back into the same fields
' and assigns them again as DataSource. It reads mNetwork, mRecordCtrl, mUploadCtrl, mRecordITV
' and mUploadITV without fetching them again, so they must already hold the records that the Get
' side stored. Helper functions convert between numeric codes and combo box captions, and the two
' mode handlers switch tabs and panels to match the selected record or upload mode.
Imports System.Threading.Thread
Imports System.IO
Imports Talrenor.UniSalesKit

Partial Public Class MainForm
    Inherits Form

#Region "Refresh setup data"

#Region "Get non-binding source data"
    ''' <summary>
    ''' Each section casts a BindingSource's DataSource to its record type and keeps it in a form
    ''' field for SetToNonBindingData to reuse, then copies its values into controls. A DataSource
    ''' of any other type makes DirectCast throw InvalidCastException.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        ' SystemInfo
        mSystem = DirectCast(BscSystemInfo.DataSource, bcSystemInfo)
        txtModName.Text = mSystem.Model_Name
        txtWrSerial.Text = mSystem.Serial_Number
        txtVersion.Text = mSystem.FW_Version
        txtSerial.Text = mSystem.Serial_Number
        ' NetWorkInfo
        mNetwork = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo)
        txtTableName.Text = mNetwork.Table_Name
        ' An empty table name shows a default label built from the serial number: serial "123"
        ' gives "wsv_log_CLxx_123". Otherwise the label repeats the stored name.
        If txtTableName.Text = "" Then
            lbTableName.Text = "wsv_log_CLxx_" & mSystem.Serial_Number
        Else
            lbTableName.Text = txtTableName.Text
        End If
        txtHostName.Text = mNetwork.Remote_Host
        ' NumericUpDown.Value throws ArgumentOutOfRangeException for a value outside the control's
        ' Minimum–Maximum range. The same holds for the point and total counts set below.
        numPort.Value = mNetwork.Remote_Port
        txtPath.Text = mNetwork.Path
        txtGroupName.Text = mNetwork.Group_Name
        txtGroupKey.Text = mNetwork.Group_Key
        txtTableName.Text = mNetwork.Table_Name
        txtDeviceName.Text = mNetwork.Device_Name
        ' DigitalInfo
        For i As Integer = 0 To 1
            mDigitalInfo(i) = DirectCast(bdDiInfos(i).DataSource, bcDigitalInfo)
            txtDiNames(i).Text = mDigitalInfo(i).Name
            txtDiUnits(i).Text = mDigitalInfo(i).Unit
            numDiPoints(i).Value = mDigitalInfo(i).Point
            txtDiMultiplys(i).Text = mDigitalInfo(i).Multiply
            txtDiOffs(i).Text = mDigitalInfo(i).Message_Off
            txtDiOns(i).Text = mDigitalInfo(i).Message_On
            chkDiCtrls(i).Checked = mDigitalInfo(i).Control
            ' Type 0 selects the counter radio button and 1 selects the status button. Any other
            ' value leaves both buttons as they were.
            Select Case CByte(mDigitalInfo(i).Type)
                Case 0
                    radDiCounters(i).Checked = True
                    radDiStatuses(i).Checked = False
                Case 1
                    radDiCounters(i).Checked = False
                    radDiStatuses(i).Checked = True
            End Select
            mDigitalInfo(i).Sum = 0
            If (mDigitalInfo(i).Sum = 1) Then
                chkTotCtrls(i).Checked = True
            Else
                chkTotCtrls(i).Checked = False
            End If
        Next i
        ' The preset-counter button is enabled when at least one channel is both controlled and a
        ' counter. For example, channel 0 with Control 1 and Type 1 plus channel 1 with Control 1
        ' and Type 0 still enables it. SetToNonBindingData repeats the same test after saving.
        If ((mDigitalInfo(0).Control = 1) AndAlso (mDigitalInfo(0).Type = 0)) _
        OrElse ((mDigitalInfo(1).Control = 1) AndAlso (mDigitalInfo(1).Type = 0)) Then
            btnPsetCnt.Enabled = True
        Else
            btnPsetCnt.Enabled = False
        End If
        ' AnalogInfo
        For i As Integer = 0 To 1
            Dim index As Integer
            mAnalogInfo(3) = DirectCast(bdAnalogs(3).DataSource, bcAnalogInfo)
            If mAnalogInfo(3).Type = 100 Then
                index = i * 2
            Else
                index = i
            End If
            mAnalogInfo(index) = DirectCast(bdAnalogs(index).DataSource, bcAnalogInfo)
            chkAiCtrls(i).Checked = mAnalogInfo(index).Control
            txtAiNames(i).Text = mAnalogInfo(index).Name
            txtAiUnits(i).Text = mAnalogInfo(index).Unit
            numAiPoints(i).Value = mAnalogInfo(index).Point
            ' AiTypeToCombobox returns an empty string for codes it does not list, so the combo
            ' text is cleared for those codes.
            aiTypes(i).Text = AiTypeToCombobox(mAnalogInfo(index).Type)
            txtAiMaxScls(i).Text = mAnalogInfo(index).Maximum_Output
            txtAiMinScls(i).Text = mAnalogInfo(index).Minimum_Output
            txtAiMaxIns(i).Text = mAnalogInfo(index).Maximum_Input
            txtAiMinIns(i).Text = mAnalogInfo(index).Minimum_Input
        Next i
        'RecordCtrl
        mRecordCtrl = DirectCast(BscRecordCtrl.DataSource, bcRecordCtrl)
        ' UploadCtrl
        mUploadCtrl = DirectCast(BscUploadCtrl.DataSource, bcUploadCtrl)
        'Record Day Week
        Dim ctrIndex As UInt16 = 0
        Dim CtrlWdayToShow As UInt16
        CtrlWdayToShow = mRecordCtrl.Record_Day_Week
        ' Bit n of the mask sets the nth check box in the collection's order: a mask of 5 (binary
        ' 101) checks the first and third boxes. The hour masks below use a 32-bit value in the
        ' same way.
        For Each wday As CheckBox In chkRecWeeks
            wday.Checked = (((CtrlWdayToShow >> ctrIndex) And &H1) <> 0)
            ctrIndex = ctrIndex + 1
        Next
        'Upload Day Week
        ctrIndex = 0
        Dim UplWdayToShow As UInt16 = mUploadCtrl.Upload_Day_Week
        For Each wday As CheckBox In chkUplWeeks
            wday.Checked = (((UplWdayToShow >> ctrIndex) And &H1) <> 0)
            ctrIndex = ctrIndex + 1
        Next
        'Record Hour Day
        Dim hourIndex As UInt16 = 0
        Dim CtrlhourToShow As UInt32
        CtrlhourToShow = mRecordCtrl.Record_Hour_Day
        For Each hour As CheckBox In chkRecHours
            hour.Checked = (((CtrlhourToShow >> hourIndex) And &H1) <> 0)
            hourIndex = hourIndex + 1
        Next
        'Upload Hour Day
        hourIndex = 0
        Dim UpLhourToShow As UInt32 = mUploadCtrl.Upload_Hour_Day
        For Each hour As CheckBox In chkUplHours
            hour.Checked = (((UpLhourToShow >> hourIndex) And &H1) <> 0)
            hourIndex = hourIndex + 1
        Next
        ' Values above 3 are clamped because RecordMode_SelectedIndexChanged handles only indices
        ' 0 to 3. Setting SelectedIndex here also raises that handler, which switches the record
        ' tab and panels.
        If mRecordCtrl.Record_Mode > 3 Then
            mRecordCtrl.Record_Mode = 3
        End If
        RecordMode.SelectedIndex = mRecordCtrl.Record_Mode
        UploadMode.SelectedIndex = mUploadCtrl.Upload_Mode
        ' Sample codes that SampToCombobox does not list show as "1 minute", which ComboboxToSamp
        ' later saves back as 60.
        cbxStartDelay.Text = SampToCombobox(mRecordCtrl.Delay)
        cbxInterval.Text = SampToCombobox(mRecordCtrl.Interval)
        cbxAverage.Text = mRecordCtrl.Average.ToString()
        ' Roll_Over 0 selects the first full-mode entry, and any non-zero value selects the
        ' second.
        If mRecordCtrl.Roll_Over = 0 Then
            fullMode.SelectedIndex = 0
        Else
            fullMode.SelectedIndex = 1
        End If
        numTotalRec.Value = mRecordCtrl.Record_Total
        numTotalUpl.Value = mUploadCtrl.Upload_Total
        'RecordITV
        Dim itvIndex As Integer
        ' Each of the six record intervals comes from its own BindingSource in bdRecItvs. Only
        ' hour and minute matter, and today's date fills the rest of the DateTime. An hour outside
        ' 0–23 or a minute outside 0–59 makes the constructor throw ArgumentOutOfRangeException.
        For itvIndex = 0 To 5
            mRecordITV(itvIndex) = DirectCast(bdRecItvs(itvIndex).DataSource, bcRecordITV)
            recStartTime(itvIndex).Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, _
                           DateTime.Now.Day, mRecordITV(itvIndex).Start_Hour, mRecordITV(itvIndex).Start_Minute, 0)
            recStopTime(itvIndex).Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, _
                           DateTime.Now.Day, mRecordITV(itvIndex).Stop_Hour, mRecordITV(itvIndex).Stop_Minute, 0)
            recInterval(itvIndex).Text = SampToCombobox(mRecordITV(itvIndex).Interval)
            recAverage(itvIndex).Text = mRecordITV(itvIndex).Average.ToString()
        Next
        ' UploadITV
        mUploadITV = DirectCast(BscUploadITV.DataSource, bcUploadITV)
        cmbUplItv.Text = SampToCombobox(mUploadITV.Interval)

    End Sub

#End Region

    ' Set NonbindingSource Data
    Private Sub SetToNonBindingData()

        ' NetWorkInfo
        mNetwork.Device_Name = txtDeviceName.Text
        ' Writes into the records already held in the form fields rather than new ones. Only the
        ' device name goes back into the network record; its other fields stay as
        ' GetFromNonBindingData left them.
        BscNetworkInfo.DataSource = mNetwork

        ' DigitalInfo
        For i As Integer = 0 To 1
            mDigitalInfo(i).Name = txtDiNames(i).Text
            mDigitalInfo(i).Unit = txtDiUnits(i).Text
            mDigitalInfo(i).Point = numDiPoints(i).Value
            mDigitalInfo(i).Message_Off = txtDiOffs(i).Text
            mDigitalInfo(i).Message_On = txtDiOns(i).Text
            ' Convert.ToSingle parses with the current culture and throws FormatException on empty
            ' or non-numeric text, which leaves the later fields unsaved.
            mDigitalInfo(i).Multiply = Convert.ToSingle(txtDiMultiplys(i).Text)
            ' Control is stored as a 0/1 flag. If neither type radio button is checked, Type keeps
            ' its previous value.
            mDigitalInfo(i).Control = 0
            If chkDiCtrls(i).Checked Then
                mDigitalInfo(i).Control = 1
            End If
            If radDiCounters(i).Checked Then
                mDigitalInfo(i).Type = 0
            ElseIf radDiStatuses(i).Checked Then
                mDigitalInfo(i).Type = 1
            End If
            chkTotCtrls(i).Checked = 0
            If chkTotCtrls(i).Checked Then
                mDigitalInfo(i).Sum = 1
            Else
                mDigitalInfo(i).Sum = 0
            End If
            ' Assigning the record again as DataSource makes the BindingSource rebind to the
            ' updated values.
            bdDiInfos(i).DataSource = mDigitalInfo(i)
        Next i
        If ((mDigitalInfo(0).Control = 1) AndAlso (mDigitalInfo(0).Type = 0)) _
        OrElse ((mDigitalInfo(1).Control = 1) AndAlso (mDigitalInfo(1).Type = 0)) Then
            btnPsetCnt.Enabled = True
        Else
            btnPsetCnt.Enabled = False
        End If
        ' AnalogInfo
        For i As Integer = 0 To 1
            Dim index
            mAnalogInfo(3) = DirectCast(bdAnalogs(3).DataSource, bcAnalogInfo)
            If mAnalogInfo(3).Type = 100 Then
                index = i * 2
            Else
                index = i
            End If
            mAnalogInfo(index).Control = 0
            If chkAiCtrls(i).Checked Then
                mAnalogInfo(index).Control = 1
            End If
            mAnalogInfo(index).Name = txtAiNames(i).Text
            mAnalogInfo(index).Unit = txtAiUnits(i).Text
            mAnalogInfo(index).Point = numAiPoints(i).Value
            mAnalogInfo(index).Type = ComboboxToAiType(aiTypes(i).Text)
            ' Secondary information
            If mAnalogInfo(3).Type = 100 Then
                mAnalogInfo(index + 1) = DirectCast(bdAnalogs(index + 1).DataSource, bcAnalogInfo)
                If (mAnalogInfo(index).Type >= 20) AndAlso (mAnalogInfo(index).Type <= 23) Then
                    mAnalogInfo(index + 1).Control = 1
                Else
                    mAnalogInfo(index + 1).Control = 0
                End If
            Else
                mAnalogInfo(2 + index) = DirectCast(bdAnalogs(2 + index).DataSource, bcAnalogInfo)
                mAnalogInfo(2 + index).Control = 0
            End If
            ' The four scaling limits follow the same parsing rules as the digital Multiply field.
            mAnalogInfo(index).Maximum_Output = Convert.ToSingle(txtAiMaxScls(i).Text)
            mAnalogInfo(index).Minimum_Output = Convert.ToSingle(txtAiMinScls(i).Text)
            mAnalogInfo(index).Maximum_Input = Convert.ToSingle(txtAiMaxIns(i).Text)
            mAnalogInfo(index).Minimum_Input = Convert.ToSingle(txtAiMinIns(i).Text)
            bdAnalogs(index).DataSource = mAnalogInfo(index)
        Next i
        '  RecordCtrl
        mRecordCtrl.Record_Total = numTotalRec.Value
        ' UploadCtrl
        mUploadCtrl.Upload_Total = 1
        ' Mode indices are stored directly as mode codes, matching the tab order used by the mode
        ' handlers.
        mRecordCtrl.Record_Mode = RecordMode.SelectedIndex
        mUploadCtrl.Upload_Mode = UploadMode.SelectedIndex
        'Record Day Week
        Dim ctrIndex As UInt16 = 0
        Dim dayMask As UInt16 = 0

        ' Each checked box adds 1 << position to the mask, which reverses the unpacking in
        ' GetFromNonBindingData. Checking the first and third boxes gives 1 + 4 = 5.
        For Each wday As CheckBox In chkRecWeeks
            If wday.Checked Then
                dayMask = dayMask + (1 << ctrIndex)
            End If
            ctrIndex = ctrIndex + 1
        Next
        mRecordCtrl.Record_Day_Week = dayMask
        'Upload Day Week
        ctrIndex = 0
        dayMask = 0
        For Each wday As CheckBox In chkUplWeeks
            If wday.Checked Then
                dayMask = dayMask + (1 << ctrIndex)
            End If
            ctrIndex = ctrIndex + 1
        Next
        mUploadCtrl.Upload_Day_Week = dayMask
        'Record Hour Day
        Dim hourIndex As UInt16 = 0
        ' Hours are packed the same way into a 32-bit mask.
        Dim hourMask As UInt32 = 0
        For Each hour As CheckBox In chkRecHours
            If hour.Checked Then
                hourMask = hourMask + (1 << hourIndex)
            End If
            hourIndex = hourIndex + 1
        Next
        mRecordCtrl.Record_Hour_Day = hourMask
        ' The first full-mode entry saves Roll_Over as 0, and any other selection saves 1.
        If fullMode.SelectedIndex = 0 Then
            mRecordCtrl.Roll_Over = 0
        Else
            mRecordCtrl.Roll_Over = 1
        End If
        ' ComboboxToSamp maps unknown captions to 60, so edited or empty combo text saves one
        ' minute.
        mRecordCtrl.Interval = ComboboxToSamp(cbxInterval.Text)
        mRecordCtrl.Delay = ComboboxToSamp(cbxStartDelay.Text)
        mRecordCtrl.Average = cbxAverage.Text
        'Upload Hour Day
        hourIndex = 0
        hourMask = 0
        For Each hour As CheckBox In chkUplHours
            If hour.Checked Then
                hourMask = hourMask + (1 << hourIndex)
            End If
            hourIndex = hourIndex + 1
        Next
        mUploadCtrl.Upload_Hour_Day = hourMask

        ' Both control records are assigned again only after all their fields are set, including
        ' the upload hour mask filled just above.
        BscRecordCtrl.DataSource = mRecordCtrl
        BscUploadCtrl.DataSource = mUploadCtrl

        'recordITV
        For i As Integer = 0 To 5
            ' Only the hour and minute of each picker are kept; the date part is dropped.
            mRecordITV(i).Start_Hour = recStartTime(i).Value.Hour
            mRecordITV(i).Start_Minute = recStartTime(i).Value.Minute
            mRecordITV(i).Stop_Hour = recStopTime(i).Value.Hour
            mRecordITV(i).Stop_Minute = recStopTime(i).Value.Minute
            mRecordITV(i).Interval = ComboboxToSamp(recInterval(i).Text)
            mRecordITV(i).Average = recAverage(i).Text
            bdRecItvs(i).DataSource = mRecordITV(i)
        Next
        ' uploadITV
        mUploadITV.Start_Hour = 0
        mUploadITV.Start_Minute = 0
        mUploadITV.Stop_Hour = 0
        mUploadITV.Stop_Minute = 0
        mUploadITV.Interval = ComboboxToSamp(cmbUplItv.Text)
        mUploadITV.Average = 1
        BscUploadITV.DataSource = mUploadITV

    End Sub

#End Region

#Region "common function"
    ''' <summary>
    ''' Maps a stored analog input type code to its combo caption. Codes 1–7 are thermocouples,
    ''' 20–23 RTDs, 30–32 resistor ranges, 40–46 voltage ranges and 60–61 current ranges. Any other
    ''' code returns an empty string.
    ''' </summary>
    Private Function AiTypeToCombobox(ByVal val As Integer) As String
        Dim str As String = ""
        If (val = 1) Then
            str = "Thermocouple Type R"
        ElseIf (val = 2) Then
            str = "Thermocouple Type S"
        ElseIf (val = 3) Then
            str = "Thermocouple Type K"
        ElseIf (val = 4) Then
            str = "Thermocouple Type E"
        ElseIf (val = 5) Then
            str = "Thermocouple Type J"
        ElseIf (val = 6) Then
            str = "Thermocouple Type T"
        ElseIf (val = 7) Then
            str = "Thermocouple Type B"
        ElseIf (val = 20) Then
            str = "RTD Type CU 10"
        ElseIf (val = 21) Then
            str = "RTD Type PT 100"
        ElseIf (val = 22) Then
            str = "RTD Type PT 1000"
        ElseIf (val = 23) Then
            str = "RTD Type JPT 100"
        ElseIf (val = 30) Then
            str = "Resistor Range 0-600 Ohm"
        ElseIf (val = 31) Then
            str = "Resistor Range 0-1200 Ohm"
        ElseIf (val = 32) Then
            str = "Resistor Range 0-4000 Ohm"
        ElseIf (val = 40) Then
            str = "Voltage Range 0-80 mV"
        ElseIf (val = 41) Then
            str = "Voltage Range 0-150 mV"
        ElseIf (val = 42) Then
            str = "Voltage Range 0-1 V"
        ElseIf (val = 43) Then
            str = "Voltage Range 0-5 V"
        ElseIf (val = 44) Then
            str = "Voltage Range 0-15 V"
        ElseIf (val = 45) Then
            str = "Voltage Range 0-30 V"
        ElseIf (val = 46) Then
            str = "Voltage Range 0-10 V"
        ElseIf (val = 60) Then
            str = "Current Range 4-20 mA"
        ElseIf (val = 61) Then
            str = "Current Range 0-20 mA"
        End If

        Return str

    End Function

    ''' <summary>
    ''' Reverses AiTypeToCombobox using Contains, so a caption may carry extra text, and unmatched
    ''' text returns 0. Order matters here: "RTD Type PT 1000" is tested before "RTD Type PT 100"
    ''' because the shorter caption is a substring of the longer one and would otherwise turn 22
    ''' into 21.
    ''' </summary>
    Private Function ComboboxToAiType(ByVal str As String) As UInt16
        Dim type As UInt16 = 0
        If str.Contains("Thermocouple Type R") Then
            type = 1
        ElseIf str.Contains("Thermocouple Type S") Then
            type = 2
        ElseIf str.Contains("Thermocouple Type K") Then
            type = 3
        ElseIf str.Contains("Thermocouple Type E") Then
            type = 4
        ElseIf str.Contains("Thermocouple Type J") Then
            type = 5
        ElseIf str.Contains("Thermocouple Type T") Then
            type = 6
        ElseIf str.Contains("Thermocouple Type B") Then
            type = 7
        ElseIf str.Contains("RTD Type CU 10") Then
            type = 20
        ElseIf str.Contains("RTD Type PT 1000") Then
            type = 22
        ElseIf str.Contains("RTD Type PT 100") Then
            type = 21
        ElseIf str.Contains("RTD Type JPT 100") Then
            type = 23
        ElseIf str.Contains("Resistor Range 0-600 Ohm") Then
            type = 30
        ElseIf str.Contains("Resistor Range 0-1200 Ohm") Then
            type = 31
        ElseIf str.Contains("Resistor Range 0-4000 Ohm") Then
            type = 32
        ElseIf str.Contains("Voltage Range 0-80 mV") Then
            type = 40
        ElseIf str.Contains("Voltage Range 0-150 mV") Then
            type = 41
        ElseIf str.Contains("Voltage Range 0-1 V") Then
            type = 42
        ElseIf str.Contains("Voltage Range 0-5 V") Then
            type = 43
        ElseIf str.Contains("Voltage Range 0-10 V") Then
            type = 46
        ElseIf str.Contains("Voltage Range 0-15 V") Then
            type = 44
        ElseIf str.Contains("Voltage Range 0-30 V") Then
            type = 45
        ElseIf str.Contains("Current Range 4-20 mA") Then
            type = 60
        ElseIf str.Contains("Current Range 0-20 mA") Then
            type = 61
        End If

        Return type
    End Function

    ''' <summary>
    ''' Maps a sample period in seconds to its caption, so 300 gives "5 minute". Unlisted periods
    ''' such as 4 fall back to "1 minute".
    ''' </summary>
    Private Function SampToCombobox(ByVal samp As Integer) As String
        Dim str As String = "1 minute"

        If (samp = 1) Then
            str = "1 second"
        ElseIf (samp = 2) Then
            str = "2 second"
        ElseIf (samp = 3) Then
            str = "3 second"
        ElseIf (samp = 5) Then
            str = "5 second"
        ElseIf (samp = 10) Then
            str = "10 second"
        ElseIf (samp = 15) Then
            str = "15 second"
        ElseIf (samp = 20) Then
            str = "20 second"
        ElseIf (samp = 30) Then
            str = "30 second"
        ElseIf (samp = 60) Then
            str = "1 minute"
        ElseIf (samp = 120) Then
            str = "2 minute"
        ElseIf (samp = 180) Then
            str = "3 minute"
        ElseIf (samp = 300) Then
            str = "5 minute"
        ElseIf (samp = 600) Then
            str = "10 minute"
        ElseIf (samp = 900) Then
            str = "15 minute"
        ElseIf (samp = 1200) Then
            str = "20 minute"
        ElseIf (samp = 1800) Then
            str = "30 minute"
        ElseIf (samp = 3600) Then
            str = "1 hour"
        End If

        Return str
    End Function

    ''' <summary>
    ''' Converts a time of day to seconds, so 1:30:00 gives 5400. The sum is computed as Integer,
    ''' and CType throws OverflowException for totals above 65535, which means from 18:12:16 onward.
    ''' </summary>
    Private Function DateTimeToSamp(ByVal Hour As Byte, ByVal Minute As Byte, ByVal Second As Byte) As UInt16
        Return CType(Hour * 3600 + Minute * 60 + Second, UInt16)
    End Function

    ''' <summary>
    ''' Matches the SampToCombobox captions back to seconds exactly and case-sensitively. Anything
    ''' else, including an empty string, returns 60.
    ''' </summary>
    Private Function ComboboxToSamp(ByVal str As String) As UInt16
        Dim samp As UInt16 = 60

        If (str = "1 second") Then
            samp = 1
        ElseIf (str = "2 second") Then
            samp = 2
        ElseIf (str = "3 second") Then
            samp = 3
        ElseIf (str = "5 second") Then
            samp = 5
        ElseIf (str = "10 second") Then
            samp = 10
        ElseIf (str = "15 second") Then
            samp = 15
        ElseIf (str = "20 second") Then
            samp = 20
        ElseIf (str = "30 second") Then
            samp = 30
        ElseIf (str = "1 minute") Then
            samp = 60
        ElseIf (str = "2 minute") Then
            samp = 120
        ElseIf (str = "3 minute") Then
            samp = 180
        ElseIf (str = "5 minute") Then
            samp = 300
        ElseIf (str = "10 minute") Then
            samp = 600
        ElseIf (str = "15 minute") Then
            samp = 900
        ElseIf (str = "20 minute") Then
            samp = 1200
        ElseIf (str = "30 minute") Then
            samp = 1800
        ElseIf (str = "1 hour") Then
            samp = 3600
        End If

        Return samp
    End Function

    ''' <summary>
    ''' The explorer's Set default and Load data from file replace the config's data; the form
    ''' shows the new values as after its own Read.
    ''' </summary>
    Private Sub mHwConfig_AfterSetRegisterData() Handles mHwConfig.AfterSetRegisterData
        ' Binding sources are reset first so bound controls reread the new values, and then
        ' GetFromNonBindingData fills the unbound controls. After that, a fresh bitmap sized to
        ' picBoxRec is passed to drawTableRec and then brushItvRec.
        RefreshAllBindingSource()
        GetFromNonBindingData()
        Dim bmpTmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmpTmp)
        brushItvRec(bmpTmp)
    End Sub

    ' Refresh all binding sourse data
    Private Sub RefreshAllBindingSource()
        ' ResetCurrentItem makes each BindingSource raise a change notification for its current
        ' item, so bound controls reread every property. The list includes calibration and
        ' high-voltage sources that the Get and Set methods in this file do not use.
        BscSystemInfo.ResetCurrentItem()
        BscNetworkInfo.ResetCurrentItem()
        BscUploadITV.ResetCurrentItem()
        BscUploadCtrl.ResetCurrentItem()
        BscRecordITV1.ResetCurrentItem()
        BscRecordITV2.ResetCurrentItem()
        BscRecordITV3.ResetCurrentItem()
        BscRecordITV4.ResetCurrentItem()
        BscRecordITV5.ResetCurrentItem()
        BscRecordITV6.ResetCurrentItem()
        BscRecordCtrl.ResetCurrentItem()
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()
        BscDigitalInfo1.ResetCurrentItem()
        BscDigitalInfo2.ResetCurrentItem()
        BscCalibrateInfo1.ResetCurrentItem()
        BscCalibrateInfo2.ResetCurrentItem()
        BscCalibrateInfo3.ResetCurrentItem()
        BscCalibrateInfo4.ResetCurrentItem()
        BscAiCalInfo.ResetCurrentItem()
        BscExtCal1.ResetCurrentItem()
        BscExtCal2.ResetCurrentItem()
        BscExtCal3.ResetCurrentItem()
        BscExtCal4.ResetCurrentItem()
        BscHiVolt1.ResetCurrentItem()
        BscHiVolt2.ResetCurrentItem()
        BscHiVolt3.ResetCurrentItem()
        BscHiVolt4.ResetCurrentItem()
    End Sub

#End Region

    Private Sub RecordMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordMode.SelectedIndexChanged
        ' The record tab page follows the combo index directly, so the tab order must match the
        ' mode order. Index 0 redraws and shows the interval chart. Indices 2 and 3 hide the
        ' day-of-week group, disable the second digital input group and uncheck chkDi2 and
        ' chkTot2.
        tabRec.SelectedIndex = RecordMode.SelectedIndex

        If tabRec.SelectedIndex = 0 Then
            RecAppBox.Text = "Multi-Interval"
            picBoxRec.Visible = True
            Dim chartBmp As Bitmap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(chartBmp)
            ' Draw the ITV
            brushItvRec(chartBmp)

            grpDayWeek.Visible = True
            gpbDi2Input.Enabled = True
            lbDi2Ext.Visible = False
        ElseIf tabRec.SelectedIndex = 1 Then
            RecAppBox.Text = "Appointment"
            picBoxRec.Visible = False
            grpDayWeek.Visible = True
            gpbDi2Input.Enabled = True

            lbDi2Ext.Visible = False
        ElseIf tabRec.SelectedIndex = 2 Then
            RecAppBox.Text = "External Level"
            picBoxRec.Visible = False
            grpDayWeek.Visible = False
            gpbDi2Input.Enabled = False
            chkDi2.Checked = False
            chkTot2.Checked = False

            lbDi2Ext.Visible = True
        ElseIf tabRec.SelectedIndex = 3 Then
            RecAppBox.Text = "External Pulse"
            picBoxRec.Visible = False
            grpDayWeek.Visible = False
            gpbDi2Input.Enabled = False
            chkDi2.Checked = False
            chkTot2.Checked = False

            lbDi2Ext.Visible = True
        End If
    End Sub

    Private Sub UploadMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadMode.SelectedIndexChanged
        ' The upload tab follows the mode index. Index 0 labels the box "Interval", and any other
        ' index labels it "Appointment".
        tabUpl.SelectedIndex = UploadMode.SelectedIndex
        If tabUpl.SelectedIndex = 0 Then
            UplAppBox.Text = "Interval"
        Else
            UplAppBox.Text = "Appointment"
        End If
    End Sub

End Class
