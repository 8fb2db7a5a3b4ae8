' Moves the device configuration between this form's controls and the data objects behind its
' binding sources, and runs the register read sequence. A read asks mHwConfig to run each register
' group in turn and to update its object data. It then refreshes every binding source, fills the
' unbound controls through GetFromNonBindingData and redraws the recording-interval picture;
' mHwConfig's AfterSetRegisterData event triggers the same refresh sequence. SetToNonBindingData
' goes the other way: it copies unbound controls into the objects, packs weekday and hour check
' boxes into bit masks and turns interval combo text into seconds. The mode, record-count and
' table-name handlers keep the dependent tabs, slot controls and table label in step with the
' user's choices.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Form Other Function"
    ''' <summary>
    ''' Writes every control that is not data-bound into the object behind its binding source,
    ''' casting each DataSource to its concrete type on every access. It has no error handler, so a
    ''' conversion failure reaches the caller after the fields before it have already been written.
    ''' </summary>
    Private Sub SetToNonBindingData()
        Dim tmpStr As String

        ' The condition is a constant that is always true, so the network and group fields are
        ' copied on every call.
        If 1 Then
            ' Network Info
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host = txtHostName.Text
            ' Convert.ToUInt16 rounds the decimal spinner value and throws OverflowException
            ' outside 0 to 65535, so the spinner range must stay inside that span.
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port = Convert.ToUInt16(numPort.Value)
            ' All leading and trailing slashes are stripped, so "/data/log/" and "//data/log" both
            ' become "data/log"; inner slashes stay.
            tmpStr = txtPath.Text.TrimStart("/")
            tmpStr = tmpStr.TrimEnd("/")
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Path = tmpStr

            ' Group and Table information
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name = txtGroupName.Text
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key = txtGroupKey.Text
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name = txtTableName.Text
            CType(BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name = txtDeviceName.Text
        End If

        ' bind table 'Di-Info'
        For i As Integer = 0 To __DI_NUM - 1
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Name = txtDiNames(i).Text
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Unit = txtDiUnits(i).Text
            ' Convert.ToInt16 on the spinner's decimal throws if the spinner allows a value
            ' outside the Int16 range.
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Point = Convert.ToInt16(numDiPoints(i).Value)
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_Off = txtDiOffs(i).Text
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_On = txtDiOns(i).Text
            ' Convert.ToSingle throws FormatException on empty or non-numeric text, which stops
            ' the whole method partway through.
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Multiply = Convert.ToSingle(txtDiMultiplys(i).Text)

            ' Control is reset to 0 first so an unchecked box clears a value of 1 left over from
            ' an earlier read.
            CType(bdDiInfos(i).DataSource, bcDigitalInfo).Control = 0
            If chkDiCtrls(i).Checked Then
                CType(bdDiInfos(i).DataSource, bcDigitalInfo).Control = 1
            End If
            ' If neither radio button of this row is checked, Type keeps whatever value the object
            ' already held.
            If radDiCounters(i).Checked Then
                CType(bdDiInfos(i).DataSource, bcDigitalInfo).Type = 0
            ElseIf radDiStatuses(i).Checked Then
                CType(bdDiInfos(i).DataSource, bcDigitalInfo).Type = 1
            End If
        Next


        ' bind table 'Ai-Info'
        For i As Integer = 0 To __AI_NUM - 1
            ' Same reset-then-set pattern as the digital rows: 0 unless the row's control box is
            ' checked.
            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Control = 0
            If chkAiCtrls(i).Checked Then
                CType(bdAnalogs(i).DataSource, bcAnalogInfo).Control = 1
            End If


            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Name = txtAiNames(i).Text
            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Unit = txtAiUnits(i).Text
            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Point = Convert.ToInt16(numAiPoints(i).Value)
            ' Output scaling comes from free text, so non-numeric text in either scale box throws
            ' FormatException here.
            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Output = Convert.ToSingle(txtAiMaxScls(i).Text)
            CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Output = Convert.ToSingle(txtAiMinScls(i).Text)


            ' The input range is chosen from the Type already stored in the object, not from any
            ' control here: type code 60 gets 4 to 20 and type code 47 gets 0 to 10. Any other
            ' type keeps its existing input range.
            If CType(bdAnalogs(i).DataSource, bcAnalogInfo).Type = 60 Then
                CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Input = 20
                CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Input = 4
            ElseIf CType(bdAnalogs(i).DataSource, bcAnalogInfo).Type = 47 Then
                CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Input = 10
                CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Input = 0
            End If
        Next


        ' Because this runs after the digital loop, chkDi1 has the last word on the Control field
        ' of the object behind BscDigitalInfo1.
        CType(BscDigitalInfo1.DataSource, bcDigitalInfo).Control = 0
        If chkDi1.Checked = True Then
            CType(BscDigitalInfo1.DataSource, bcDigitalInfo).Control = 1
        End If

        ' bind table 'Record-Contrl'
        CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Total = Convert.ToInt16(numTotalRec.Value)
        ' Upload_Total is always fixed at 1 and does not come from any control.
        CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Total = 1
        ' Both modes are stored as the combo index; with no selection SelectedIndex is -1 and that
        ' value is stored as is.
        CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Mode = RecordMode.SelectedIndex
        CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Mode = UploadMode.SelectedIndex

        ' Each mask gives one bit to each check box, in collection order: the first box is bit 0,
        ' the second is bit 1, and so on.
        Dim dayMask As UInt16, dayBit As UInt16

        'recording week day
        dayBit = 0
        dayMask = 0
        For Each thisCheck As CheckBox In chkRecWeeks
            If thisCheck.Checked = True Then
                ' The bits are distinct, so the addition acts as a bitwise OR; with the first and
                ' third boxes checked the mask is 1 + 4 = 5.
                dayMask += (1 << dayBit)
            End If
            dayBit += 1
        Next
        CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Day_Week = dayMask

        ' uploading week day
        dayBit = 0
        dayMask = 0
        For Each thisCheck As CheckBox In chkUplWeeks
            If thisCheck.Checked = True Then
                dayMask += (1 << dayBit)
            End If
            dayBit += 1
        Next
        CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Day_Week = dayMask

        'recording Hour
        Dim hourMask As UInt32, hourBit As UInt16
        hourBit = 0
        hourMask = 0
        ' The hour masks are UInt32 so bit positions above 15 fit; with only the first and
        ' twenty-fourth boxes checked the mask is 1 + 8388608 = 8388609.
        For Each thisCheck As CheckBox In chkRecHours
            If thisCheck.Checked = True Then
                hourMask += (1 << hourBit)
            End If
            hourBit += 1
        Next
        CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Hour_Day = hourMask

        ' uploading Hour
        hourBit = 0
        hourMask = 0
        For Each thisCheck As CheckBox In chkUplHours
            If thisCheck.Checked = True Then
                hourMask += (1 << hourBit)
            End If
            hourBit += 1
        Next
        CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Hour_Day = hourMask
        ' Six interval slots are always written, whatever numTotalRec says, so disabled slots
        ' still carry whatever their pickers hold.
        For i As Integer = 0 To 5
            ' Only the hour and minute of each picker are kept; its date and seconds are dropped.
            CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Hour = recStartTime(i).Value.Hour
            CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Minute = recStartTime(i).Value.Minute
            CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Hour = recStopTime(i).Value.Hour
            CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Minute = recStopTime(i).Value.Minute
            ' ComboboxToSamp turns the interval text into seconds, and text it does not recognise
            ' becomes 60.
            CType(bdRecItvs(i).DataSource, bcRecordITV).Interval = ComboboxToSamp(recInterval(i).Text)
            CType(bdRecItvs(i).DataSource, bcRecordITV).Average = recAverage(i).Text
        Next
        ' The upload interval object keeps only an interval; its start and stop times are zeroed
        ' and its average is fixed at 1 on every call.
        CType(BscUploadITV.DataSource, bcUploadITV).Start_Hour = 0
        CType(BscUploadITV.DataSource, bcUploadITV).Start_Minute = 0
        CType(BscUploadITV.DataSource, bcUploadITV).Stop_Hour = 0
        CType(BscUploadITV.DataSource, bcUploadITV).Stop_Minute = 0
        CType(BscUploadITV.DataSource, bcUploadITV).Interval = ComboboxToSamp(cmbUplItv.Text)
        CType(BscUploadITV.DataSource, bcUploadITV).Average = 1


        'tab Tag info
        For i As Integer = 0 To 3
            ' Four tag slots are written, each with ctrl 1 when its enable box is checked and 0
            ' otherwise.
            If chkTagEn(i).Checked Then
                CType(bdTagInfo(i).DataSource, bcTagInfo).ctrl = 1
            Else
                CType(bdTagInfo(i).DataSource, bcTagInfo).ctrl = 0
            End If
            CType(bdTagInfo(i).DataSource, bcTagInfo).name = txtTagNames(i).Text
        Next
    End Sub
    ''' <summary>
    ''' Maps a sample period in seconds to the combo text ComboboxToSamp accepts, so 300 gives "5
    ''' minute" and back again. Any value not in the table, such as 7 or 0, gives "1 minute", the
    ''' same default ComboboxToSamp uses.
    ''' </summary>
    Private Function SampToCombobox(ByVal samp As Integer) As String
        Dim outStr As String
        outStr = "1 minute"

        If samp = 1 Then
            outStr = "1 second"
        ElseIf samp = 2 Then
            outStr = "2 second"
        ElseIf samp = 3 Then
            outStr = "3 second"
        ElseIf samp = 5 Then
            outStr = "5 second"
        ElseIf samp = 10 Then
            outStr = "10 second"
        ElseIf samp = 15 Then
            outStr = "15 second"
        ElseIf samp = 20 Then
            outStr = "20 second"
        ElseIf samp = 30 Then
            outStr = "30 second"
        ElseIf samp = 60 Then
            outStr = "1 minute"
        ElseIf samp = 2 * 60 Then
            outStr = "2 minute"
        ElseIf samp = 3 * 60 Then
            outStr = "3 minute"
        ElseIf samp = 5 * 60 Then
            outStr = "5 minute"
        ElseIf samp = 10 * 60 Then
            outStr = "10 minute"
        ElseIf samp = 15 * 60 Then
            outStr = "15 minute"
        ElseIf samp = 20 * 60 Then
            outStr = "20 minute"
        ElseIf samp = 30 * 60 Then
            outStr = "30 minute"
        ElseIf samp = 60 * 60 Then
            outStr = "1 hour"
        End If

        Return outStr
    End Function
    ''' <summary>
    ''' The multiplications promote to Integer, so the Byte arguments cannot overflow. The sum must
    ''' fit UInt16 or the conversion throws: 1 h 2 m 3 s gives 3723, 18 h gives 64800, while 19 h
    ''' (68400) overflows.
    ''' </summary>
    Private Function DateTimeToSamp(ByVal Hour As Byte, ByVal Minute As Byte, ByVal Second As Byte) As UInt16
        Return CType(Hour * 60 * 60 + Minute * 60 + Second, UInt16)
    End Function
    ''' <summary>
    ''' Exact, case-sensitive match on the combo texts; anything else, including an empty or Nothing
    ''' string, yields 60 seconds.
    ''' </summary>
    Private Function ComboboxToSamp(ByVal str As String) As UInt16
        Dim outVal As UInt16
        outVal = 60

        If ((str) = "1 second") Then
            outVal = 1
        ElseIf ((str) = "2 second") Then
            outVal = 2
        ElseIf ((str) = "3 second") Then
            outVal = 3
        ElseIf (str = "5 second") Then
            outVal = 5
        ElseIf (str = "10 second") Then
            outVal = 10
        ElseIf (str = "15 second") Then
            outVal = 15
        ElseIf (str = "20 second") Then
            outVal = 20
        ElseIf (str = "30 second") Then
            outVal = 30
        ElseIf (str = "1 minute") Then
            outVal = 60
        ElseIf (str = "2 minute") Then
            outVal = 120
        ElseIf (str = "3 minute") Then
            outVal = 180
        ElseIf (str = "5 minute") Then
            outVal = 300
        ElseIf (str = "10 minute") Then
            outVal = 600
        ElseIf (str = "15 minute") Then
            outVal = 900
        ElseIf (str = "20 minute") Then
            outVal = 1200
        ElseIf (str = "30 minute") Then
            outVal = 1800
        ElseIf (str = "1 hour") Then
            outVal = 3600
        End If

        Return outVal
    End Function

    ''' <summary>
    ''' The explorer's Set default and Load data from file replace the config's data; the form
    ''' shows the new values as after its own Read.
    ''' </summary>
    Private Sub mHwConfig_AfterSetRegisterData() Handles mHwConfig.AfterSetRegisterData
        ' The binding sources are refreshed before GetFromNonBindingData runs, and the table is
        ' drawn before the interval brush, on one new bitmap sized to picBoxRec.
        RefreshAllBindingSource()
        GetFromNonBindingData()
        Dim bitMap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bitMap)
        brushItvRec(bitMap)
    End Sub

    ''' <summary>
    ''' Each binding source re-reads its current item, so bound controls show values that changed in
    ''' the objects outside the binding. A source left off this list would keep showing its old
    ''' values after a read or load.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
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
        BscTagInfo1.ResetCurrentItem()
        BscTagInfo2.ResetCurrentItem()
        BscTagInfo3.ResetCurrentItem()
        BscTagInfo4.ResetCurrentItem()
    End Sub
#End Region


    ''' <summary>
    ''' The record tab follows the combo index. Index 0 shows and redraws the interval picture; any
    ''' other index hides it and relabels the group box.
    ''' </summary>
    Private Sub RecordMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordMode.SelectedIndexChanged
        tabRec.SelectedIndex = RecordMode.SelectedIndex
        If (tabRec.SelectedIndex = 0) Then
            RecAppBox.Text = "Multi-Interval"
            picBoxRec.Visible = True
            'drawing the table on bit-map and brush area which is on recording multi-interval
            Dim bitMap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bitMap)
            brushItvRec(bitMap)
        Else
            RecAppBox.Text = "Appointment"
            picBoxRec.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same tab-follow pattern for upload, except that only the group box caption changes.
    ''' </summary>
    Private Sub UploadMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadMode.SelectedIndexChanged
        tabUpl.SelectedIndex = UploadMode.SelectedIndex
        If (tabUpl.SelectedIndex = 0) Then
            UplAppBox.Text = "Interval"
        Else
            UplAppBox.Text = "Appointment"
        End If
    End Sub

    ''' <summary>
    ''' Slot 1 stays enabled for every count, and slots 2 to N are enabled for a count of N from 1
    ''' to 6. For example, 3 enables slots 1 to 3 and disables 4 to 6.
    ''' </summary>
    Private Sub numTotalRec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTotalRec.ValueChanged
        lbRec1.Enabled = True
        tmRecStart1.Enabled = True
        tmRecStop1.Enabled = True
        cmbRecItv1.Enabled = True
        cmbRecAvg1.Enabled = True
        ' A value outside 1 to 6 matches no branch, leaving slots 2 to 6 as they were.
        If (numTotalRec.Value = 1) Then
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

        ElseIf (numTotalRec.Value = 2) Then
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

        ElseIf (numTotalRec.Value = 3) Then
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

        ElseIf (numTotalRec.Value = 4) Then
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

        ElseIf (numTotalRec.Value = 5) Then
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

        ElseIf (numTotalRec.Value = 6) Then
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
        ' The picture is redrawn after every count change, even while picBoxRec is hidden.
        Dim bitMap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bitMap)
        brushItvRec(bitMap)

    End Sub


    ''' <summary>
    ''' An empty box shows a default name of "wsv_log_", the model and "_", then the serial number,
    ''' so model "CL32" with serial "123" shows "wsv_log_CL32_123". For any other model the label
    ''' keeps its previous text; a typed name is shown unchanged.
    ''' </summary>
    Private Sub txtTableName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        If txtTableName.Text = "" Then
            If (CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29") Then
                lbTableName.Text = "wsv_log_CL29_" + CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
            ElseIf (CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32") Then
                lbTableName.Text = "wsv_log_CL32_" + CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
            End If
        Else
            lbTableName.Text = txtTableName.Text
        End If
    End Sub

    ''' <summary>
    ''' Same read sequence as tsBtnRead_Click but without the confirmation prompt or the success
    ''' message.
    ''' </summary>
    Private Sub ReadOnLoad()
        ' The Nothing test must come before the Connected test, or reading Connected on a missing
        ' channel would throw.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        ' A group that returns False is turned into an exception carrying ErrMessage. Later groups
        ' and UpdateObjectData are skipped, so the form keeps showing the values it had before the
        ' read.
        Try
            progressBar.Visible = True
            progressBar.Value = 0
            ' The steps add up to 4 + 4 + 20 + 8 + 16 + 8 + 16 + 16 = 92, and the bar is then set
            ' to Maximum once the form is refreshed.
            progressBar.Step = 4
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadSystem", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadNetwork", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadDigital", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadAnalog", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalendar", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalibrate", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadTag", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            'Update Object Data
            mHwConfig.UpdateObjectData()

            RefreshAllBindingSource()
            GetFromNonBindingData()
            ' Jumps straight to Maximum rather than relying on the step total matching the bar's
            ' range.
            progressBar.Value = progressBar.Maximum
            'drawing the table on bit-map and brush area which is on recording multi-interval
            Dim bitMap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bitMap)
            brushItvRec(bitMap)

        Catch ex As Exception
            ' Any failure, including one from the refresh or redraw, is reported in a message box
            ' rather than rethrown.
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' The bar is hidden on both success and failure.
            progressBar.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Handles both the toolbar button and the menu item. It reads the groups in a fixed order:
    ''' System, Network, Digital, Analog, Calendar, Calibrate and Tag.
    ''' </summary>
    Private Sub tsBtnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnRead.Click, mnRead.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        ' Choosing No leaves the device and the form untouched.
        If MessageBox.Show("Do you want to read register?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try

            progressBar.Visible = True
            progressBar.Value = 0
            progressBar.Step = 4
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadSystem", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadNetwork", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadDigital", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadAnalog", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalendar", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalibrate", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadTag", "") Then
            Else : Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            'Update Object Data
            mHwConfig.UpdateObjectData()

            RefreshAllBindingSource()
            GetFromNonBindingData()
            progressBar.Value = progressBar.Maximum
            'drawing the table on bit-map and brush area which is on recording multi-interval
            Dim bitMap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bitMap)
            brushItvRec(bitMap)
            ' This message only appears when every group read and the whole refresh have
            ' succeeded.
            MessageBox.Show("Read config completely", "Utility")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False
        End Try

    End Sub

End Class
