' Copies the configuration form's unbound control values into the data objects behind its binding
' sources, and keeps the form's displays in step with those objects. SetToNonBindingData reads
' text boxes, check boxes, radio buttons, time pickers and combo boxes into the DataSource
' objects. Along the way it packs check-box rows into bit masks and turns interval captions into
' seconds with ComboboxToSamp, while SampToCombobox maps seconds back to the same captions. When
' mHwConfig reports that its register data was replaced, every binding source is reset, the
' unbound controls are refilled and the record chart is redrawn. The mode, count and table-name
' handlers change which controls are shown, enabled or labelled as the user edits.
Imports MELVANEX.ChnMult

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the settings the binding sources do not carry from the controls into their DataSource
    ''' objects: network, digital and analog channel fields, record and upload schedules, and the
    ''' interval rows.
    ''' </summary>
    Private Sub SetToNonBindingData()
        ' Convert every numeric text box before anything is written, so a bad value throws
        ' while the data objects are still untouched.
        For i = 0 To 1
            Convert.ToSingle(txtDiMultiplys(i).Text)
        Next
        For i = 0 To 3
            Convert.ToSingle(txtAiMaxScls(i).Text)
            Convert.ToSingle(txtAiMinScls(i).Text)
        Next

        BscNetworkInfo.DataSource.Remote_Host = txtHostName.Text
        BscNetworkInfo.DataSource.Remote_Port = numPort.Value
        Dim str As String = ""
        ' Strips slashes from both ends, so "/data/log/" is stored as "data/log"; repeated slashes
        ' at either end are all removed, and inner slashes stay.
        str = txtPath.Text.TrimStart("/")
        str = str.TrimEnd("/")
        BscNetworkInfo.DataSource.Path = str

        BscNetworkInfo.DataSource.Group_Name = txtGroupName.Text
        BscNetworkInfo.DataSource.Group_Key = txtGroupKey.Text

        BscNetworkInfo.DataSource.Table_Name = txtTableName.Text
        BscNetworkInfo.DataSource.Device_Name = txtDeviceName.Text


        For i = 0 To 1
            bdDiInfos(i).DataSource.Name = txtDiNames(i).Text
            bdDiInfos(i).DataSource.Unit = txtDiUnits(i).Text
            bdDiInfos(i).DataSource.Point = numDiPoints(i).Value
            bdDiInfos(i).DataSource.Message_Off = txtDiOffs(i).Text
            bdDiInfos(i).DataSource.Message_On = txtDiOns(i).Text
            ' Convert.ToSingle throws FormatException on empty or non-numeric text and parses
            ' with the current culture. Such text is caught by the conversions at the start,
            ' before any field is written.
            bdDiInfos(i).DataSource.Multiply = Convert.ToSingle(txtDiMultiplys(i).Text)
            ' Control is reset to 0 before the check, so an unchecked box always overwrites an
            ' earlier 1.
            bdDiInfos(i).DataSource.Control = 0
            If chkDiCtrls(i).Checked = True Then
                bdDiInfos(i).DataSource.Control = 1
            End If
            ' Counter gives Type 0 and status gives 1; when neither radio button is checked, Type
            ' keeps whatever value it already had.
            If radDiCounters(i).Checked = True Then
                bdDiInfos(i).DataSource.Type = 0
            Else
                If radDiStatuses(i).Checked = True Then
                    bdDiInfos(i).DataSource.Type = 1
                End If
            End If
        Next

        For i = 0 To 3
            ' Same reset-then-set pattern as the digital channels, so an unchecked box stores 0.
            bdAnalogs(i).DataSource.Control = 0
            If chkAiCtrls(i).Checked = True Then
                bdAnalogs(i).DataSource.Control = 1
            End If

            bdAnalogs(i).DataSource.Name = txtAiNames(i).Text
            bdAnalogs(i).DataSource.Unit = txtAiUnits(i).Text
            bdAnalogs(i).DataSource.Point = numAiPoints(i).Value
            ' Output limits always come from the text boxes, which the checks at the start have
            ' already converted once.
            bdAnalogs(i).DataSource.Maximum_Output = Convert.ToSingle(txtAiMaxScls(i).Text)
            bdAnalogs(i).DataSource.Minimum_Output = Convert.ToSingle(txtAiMinScls(i).Text)
            ' The input range is chosen from the channel's stored Type, not from a control: type
            ' 60 gets 4 to 20, type 47 gets 0 to 10, and any other type keeps its existing input
            ' limits.
            If bdAnalogs(i).DataSource.Type = 60 Then
                bdAnalogs(i).DataSource.Maximum_Input = 20.0
                bdAnalogs(i).DataSource.Minimum_Input = 4.0
            Else
                If bdAnalogs(i).DataSource.Type = 47 Then
                    bdAnalogs(i).DataSource.Maximum_Input = 10.0
                    bdAnalogs(i).DataSource.Minimum_Input = 0.0
                End If
            End If

        Next

        BscRecordCtrl.DataSource.Record_Total = numTotalRec.Value
        ' Upload count is fixed at one whatever the controls show.
        BscUploadCtrl.DataSource.Upload_Total = 1

        ' Selected indexes are stored as they are, so the stored numbers follow the item order in
        ' the combo boxes; with nothing selected the value is -1.
        BscRecordCtrl.DataSource.Record_Mode = RecordMode.SelectedIndex
        BscUploadCtrl.DataSource.Upload_Mode = UploadMode.SelectedIndex

        ''Record Weekdays

        Dim dayBit As UShort = 0
        Dim dayMask As UShort = 0
        ' Each check box sets the bit at its position in chkRecWeeks, starting at bit 0, so with
        ' the first and third checked the mask is 1 + 4 = 5. Each bit is added at most once, so
        ' addition gives the same result as Or.
        For Each chk As CheckBox In chkRecWeeks
            If chk.Checked Then
                dayMask += (1 << dayBit)
            End If
            dayBit += 1
        Next
        BscRecordCtrl.DataSource.Record_Day_Week = dayMask

        ''Upload Weekdays
        dayBit = 0
        dayMask = 0
        ' Same packing as the record weekdays, over chkUplWeeks.
        For Each chk As CheckBox In chkUplWeeks
            If chk.Checked Then
                dayMask += (1 << dayBit)
            End If
            dayBit += 1
        Next
        BscUploadCtrl.DataSource.Upload_Day_Week = dayMask

        ''Record Hour Day
        Dim hourBit As UShort = 0
        Dim hourMask As UInteger = 0
        ' Hour boxes use a UInteger mask so more than 16 positions fit; with the first and fourth
        ' boxes checked the mask is 1 + 8 = 9.
        For Each chk As CheckBox In chkRecHours
            If chk.Checked Then
                hourMask += (1 << hourBit)
            End If
            hourBit += 1
        Next
        BscRecordCtrl.DataSource.Record_Hour_Day = hourMask

        ''Roll Over
        If fullMode.SelectedIndex = 0 Then
            ' Only index 0 stores 0; any other index, including -1 when nothing is selected,
            ' stores 1.
            BscRecordCtrl.DataSource.Roll_Over = 0
        Else
            BscRecordCtrl.DataSource.Roll_Over = 1
        End If

        ' Captions not listed in ComboboxToSamp, including an empty box, are stored as 60 seconds.
        BscRecordCtrl.DataSource.Interval = ComboboxToSamp(cbxInterval.Text)
        BscRecordCtrl.DataSource.Delay = ComboboxToSamp(cbxStartDelay.Text)

        ' Average takes the combo box text itself, not an index or a mapped number.
        BscRecordCtrl.DataSource.Average = cbxAverage.Text

        ''Upload Hour Day
        hourBit = 0
        hourMask = 0
        ' Same bit packing as the record hours, over chkUplHours.
        For Each chk As CheckBox In chkUplHours
            If chk.Checked Then
                hourMask += (1 << hourBit)
            End If
            hourBit += 1
        Next
        BscUploadCtrl.DataSource.Upload_Hour_Day = hourMask

        ''Record Interval
        For tmi = 0 To 5
            ' All six interval rows are written, including rows the count control has disabled;
            ' only hour and minute come from the pickers, so any seconds are dropped.
            bdRecItvs(tmi).DataSource.Start_Hour = recStartTime(tmi).Value.Hour
            bdRecItvs(tmi).DataSource.Start_Minute = recStartTime(tmi).Value.Minute
            bdRecItvs(tmi).DataSource.Stop_Hour = recStopTime(tmi).Value.Hour
            bdRecItvs(tmi).DataSource.Stop_Minute = recStopTime(tmi).Value.Minute
            bdRecItvs(tmi).DataSource.Interval = ComboboxToSamp(recInterval(tmi).Text)
            bdRecItvs(tmi).DataSource.Average = recAverage(tmi).Text
        Next


        ' The upload interval has no time window: start and stop are zeroed and Average is fixed
        ' at 1, so only the interval caption comes from the form.
        BscUploadITV.DataSource.Start_Hour = 0
        BscUploadITV.DataSource.Start_Minute = 0
        BscUploadITV.DataSource.Stop_Hour = 0
        BscUploadITV.DataSource.Stop_Minute = 0
        BscUploadITV.DataSource.Interval = ComboboxToSamp(cmbUplItv.Text)
        BscUploadITV.DataSource.Average = 1

    End Sub

    Private Function SampToCombobox(ByVal samp As Integer) As String
        ' Maps a number of seconds to the caption ComboboxToSamp reads back. The default is set
        ' before the chain, so any value not listed, such as 45, shows as "1 minute", and saving
        ' the form then stores 60.
        SampToCombobox = "1 minute"
        If samp = 1 Then
            SampToCombobox = "1 second"
        ElseIf samp = 2 Then
            SampToCombobox = "2 second"
        ElseIf samp = 3 Then
            SampToCombobox = "3 second"
        ElseIf samp = 5 Then
            SampToCombobox = "5 second"
        ElseIf samp = 10 Then
            SampToCombobox = "10 second"
        ElseIf samp = 15 Then
            SampToCombobox = "15 second"
        ElseIf samp = 20 Then
            SampToCombobox = "20 second"
        ElseIf samp = 30 Then
            SampToCombobox = "30 second"
        ElseIf samp = 60 Then
            SampToCombobox = "1 minute"
        ElseIf samp = 120 Then
            SampToCombobox = "2 minute"
        ElseIf samp = 180 Then
            SampToCombobox = "3 minute"
        ElseIf samp = 300 Then
            SampToCombobox = "5 minute"
        ElseIf samp = 600 Then
            SampToCombobox = "10 minute"
        ElseIf samp = 900 Then
            SampToCombobox = "15 minute"
        ElseIf samp = 1200 Then
            SampToCombobox = "20 minute"
        ElseIf samp = 1800 Then
            SampToCombobox = "30 minute"
        ElseIf samp = 3600 Then
            SampToCombobox = "1 hour"
        End If

    End Function

    Private Function DateTimeToSamp(ByVal Hour As Byte, ByVal Minute As Byte, ByVal Second As Byte) As UShort
        ' Hour * 3600 is computed as Integer, so the Byte inputs do not overflow during the sum;
        ' 1, 30, 15 gives 3600 + 1800 + 15 = 5415. CUShort throws OverflowException for totals
        ' above 65535, which is any time after 18:12:15.
        DateTimeToSamp = CUShort(Hour * 3600 + Minute * 60 + Second)
    End Function

    Private Function ComboboxToSamp(ByVal str As String) As UShort
        ' Matches exactly against the captions SampToCombobox produces, with no parsing, so text
        ' such as "45 second" or the same words spaced differently falls to the default of 60.
        ComboboxToSamp = 60
        If str = "1 second" Then
            ComboboxToSamp = 1
        ElseIf str = "2 second" Then
            ComboboxToSamp = 2
        ElseIf str = "3 second" Then
            ComboboxToSamp = 3
        ElseIf str = "5 second" Then
            ComboboxToSamp = 5
        ElseIf str = "10 second" Then
            ComboboxToSamp = 10
        ElseIf str = "15 second" Then
            ComboboxToSamp = 15
        ElseIf str = "20 second" Then
            ComboboxToSamp = 20
        ElseIf str = "30 second" Then
            ComboboxToSamp = 30
        ElseIf str = "1 minute" Then
            ComboboxToSamp = 60
        ElseIf str = "2 minute" Then
            ComboboxToSamp = 120
        ElseIf str = "3 minute" Then
            ComboboxToSamp = 180
        ElseIf str = "5 minute" Then
            ComboboxToSamp = 300
        ElseIf str = "10 minute" Then
            ComboboxToSamp = 600
        ElseIf str = "15 minute" Then
            ComboboxToSamp = 900
        ElseIf str = "20 minute" Then
            ComboboxToSamp = 1200
        ElseIf str = "30 minute" Then
            ComboboxToSamp = 1800
        ElseIf str = "1 hour" Then
            ComboboxToSamp = 3600
        End If
    End Function

    ''' <summary>
    ''' The explorer's Set default and Load data from file replace the config's data; the form
    ''' shows the new values as after its own Read.
    ''' </summary>
    Private Sub mHwConfig_AfterSetRegisterData() Handles mHwConfig.AfterSetRegisterData
        ' The order matters: binding sources are reset first so bound controls show the new
        ' objects, then the unbound controls are filled, and then the record chart is drawn on a
        ' new bitmap sized to picBoxRec.
        RefreshAllBindingSource()
        GetFromNonBindingData()
        Dim pic As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(pic)
        brushItvRec(pic)
    End Sub

    Private Sub RefreshAllBindingSource()
        ' ResetCurrentItem makes each BindingSource report a change to its current item, so bound
        ' controls read every property again. A source left out of this list would keep showing
        ' values from before the data was replaced.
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
    End Sub

    Private Sub RecordMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordMode.SelectedIndexChanged
        ''show record setttings according to mode
        tabRec.SelectedIndex = RecordMode.SelectedIndex

        ' The record tab follows the mode index. Index 0 shows and redraws the chart, 1 hides the
        ' chart, and 2 also hides the weekday row. Any other index leaves the caption, chart and
        ' weekday row as they were.
        If tabRec.SelectedIndex = 0 Then
            RecAppBox.Text = "Multi-Interval"
            picBoxRec.Visible = True

            ''Draw table
            Dim img_temp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(img_temp)
            brushItvRec(img_temp)

            ''show weekdays row
            grpDayWeek.Visible = True


        ElseIf tabRec.SelectedIndex = 1 Then
            RecAppBox.Text = "Appointment"
            picBoxRec.Visible = False

            ''show weekdays row
            grpDayWeek.Visible = True

        ElseIf tabRec.SelectedIndex = 2 Then
            RecAppBox.Text = "Digtal-Trigger"
            picBoxRec.Visible = False

            ''hide weekdays row
            grpDayWeek.Visible = False

        End If
    End Sub

    Private Sub UploadMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadMode.SelectedIndexChanged
        ' The upload tab follows the upload mode index; 0 is captioned Interval and every other
        ' index Appointment.
        tabUpl.SelectedIndex = UploadMode.SelectedIndex
        If tabUpl.SelectedIndex = 0 Then
            UplAppBox.Text = "Interval"
        Else
            UplAppBox.Text = "Appointment"
        End If
    End Sub

    Private Sub numTotalRec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTotalRec.ValueChanged
        ' Row 1 is always enabled. Row n, for n from 2 to 6, is enabled exactly when n is at most
        ' the count, so a count of 3 enables rows 1 to 3 and disables rows 4 to 6. A count outside
        ' 1 to 6 leaves rows 2 to 6 unchanged.
        lbRec1.Enabled = True
        tmRecStart1.Enabled = True
        tmRecStop1.Enabled = True
        cmbRecItv1.Enabled = True
        cmbRecAvg1.Enabled = True

        If numTotalRec.Value = 1 Then

            lbRec2.Enabled = False
            lbRec3.Enabled = False
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = False
            tmRecStart3.Enabled = False
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = False
            tmRecStop3.Enabled = False
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = False
            cmbRecItv3.Enabled = False
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = False
            cmbRecAvg3.Enabled = False
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 2 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = False
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = False
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = False
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = False
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = False
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 3 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 4 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 5 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = True
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = True
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = True
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = True
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = True
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 6 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = True
            lbRec6.Enabled = True

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = True
            tmRecStart6.Enabled = True

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = True
            tmRecStop6.Enabled = True

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = True
            cmbRecItv6.Enabled = True

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = True
            cmbRecAvg6.Enabled = True
        End If

        ''Draw table
        Dim img_temp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        ' The chart is redrawn after every count change, whatever branch ran.
        drawTableRec(img_temp)
        brushItvRec(img_temp)

    End Sub

    Private Sub txtTableName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        ' Empty text only changes the label, which shows a default name built from the serial
        ' number: serial 1234 gives wsv_log_CL29_1234. SetToNonBindingData still stores the empty
        ' text as the table name.
        If txtTableName.Text = "" Then
            lbTableName.Text = "wsv_log_CL29_" & BscSystemInfo.DataSource.Serial_Number
        Else
            lbTableName.Text = txtTableName.Text
        End If

    End Sub

End Class
