' Copies settings between the form's controls and the device configuration objects, and reads the
' configuration back from the device. SetToNonBindingData copies values from controls that are not
' data-bound into the objects behind the BindingSources, packing checkbox groups into bit masks
' and interval labels into seconds. The two read handlers check the current channel and then run
' each register group through mHwConfig.DoRegProg in a fixed order. After that they call
' UpdateObjectData, reset every BindingSource, fill the unbound controls through
' GetFromNonBindingData and redraw the record-interval chart. The remaining handlers keep the
' record rows, tabs and default table-name label in step with their selectors.
Imports MELVANEX
Imports GARVEFEN.CL29.WUtilities

Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in the opposite direction to GetFromNonBindingData, writing control values into the
    ''' data objects. Arrays with the same index (text boxes, numerics, checkboxes, binding sources)
    ''' must be parallel and hold at least as many entries as the loop bounds. A Convert.ToSingle
    ''' failure on empty or non-numeric text propagates out, and the fields already assigned stay
    ''' changed.
    ''' </summary>
    Private Sub SetToNonBindingData()

        ''''''''''''''''''''Network
        With CType((BscNetworkInfo.DataSource), bcNetworkInfo)
            .Remote_Host = txtHostName.Text
            ' NumericUpDown.Value is a Decimal and is converted implicitly to the property's type.
            .Remote_Port = numPort.Value
            Dim Str As String = ""
            ' Strips every leading and trailing slash, so "//data/log/" is stored as "data/log".
            ' Inner slashes are kept.
            Str = txtPath.Text.TrimStart("/"c)
            Str = Str.TrimEnd("/"c)
            .Path = Str
            .Group_Name = txtGroupName.Text
            .Group_Key = txtGroupKey.Text
            .Table_Name = txtTableName.Text
            .Device_Name = txtDeviceName.Text

        End With

        ''''''''''''''Input
        Dim DioCount As Integer
        For DioCount = 0 To __DI_NUM - 1
            ' DioCount indexes both the binding source and the matching row of digital-input
            ' controls.
            With CType((bdDiInfos(DioCount).DataSource), bcDigitalInfo)
                .Name = txtDiNames(DioCount).Text
                .Unit = txtDiUnits(DioCount).Text
                .Point = numDiPoints(DioCount).Value
                .Message_Off = txtDiOffs(DioCount).Text
                .Message_On = txtDiOns(DioCount).Text
                ' Convert.ToSingle uses the current culture, so the decimal separator in the text
                ' must match it.
                .Multiply = Convert.ToSingle(txtDiMultiplys(DioCount).Text)
                ' Resetting to 0 before the check keeps Control at exactly 0 or 1.
                .Control = 0
                If chkDiCtrls(DioCount).Checked = True Then
                    .Control = 1
                End If
                ' If neither radio button is checked, Type keeps its previous value.
                If radDiCounters(DioCount).Checked = True Then
                    .Type = 0
                ElseIf radDiStatuses(DioCount).Checked = True Then
                    .Type = 1
                End If
            End With
        Next

        For AioCount As Integer = 0 To __AI_NUM - 1
            With CType((bdAnalogs(AioCount).DataSource), bcAnalogInfo)
                ' Same 0/1 pattern as the digital inputs.
                .Control = 0
                If chkAiCtrls(AioCount).Checked = True Then
                    .Control = 1
                End If
                .Name = txtAiNames(AioCount).Text
                .Unit = txtAiUnits(AioCount).Text
                .Point = numAiPoints(AioCount).Value
                .Maximum_Output = Convert.ToSingle(txtAiMaxScls(AioCount).Text)
                .Minimum_Output = Convert.ToSingle(txtAiMinScls(AioCount).Text)
                ' The input range follows the Type already stored on the object, which this method
                ' never changes. Current mA gets 4 to 20 and type 47 gets 0 to 10. Any other type
                ' keeps its existing input range.
                If .Type = EPhysicalStype.AI_CURRENT_MA Then
                    .Maximum_Input = 20
                    .Minimum_Input = 4
                ElseIf .Type = 47 Then
                    .Maximum_Input = 10
                    .Minimum_Input = 0
                End If
            End With
        Next

        '''''''''''''''DI
        With CType((BscDigitalInfo1.DataSource), bcDigitalInfo)
            ' Set from chkDi1 independently of the per-channel loop above.
            .Control = 0
            If chkDi1.Checked = True Then
                .Control = 1
            End If
        End With

        '''''''''''''Record total
        With CType((BscRecordCtrl.DataSource), bcRecordCtrl)
            .Record_Total = numTotalRec.Value
        End With
        With CType((BscUploadCtrl.DataSource), bcUploadCtrl)
            ' The upload total is always fixed at 1, whatever the form shows.
            .Upload_Total = 1
        End With

        ' Record mode
        With CType((BscRecordCtrl.DataSource), bcRecordCtrl)
            ' The combobox index is stored as the mode number and would be -1 if nothing is
            ' selected.
            .Record_Mode = RecordMode.SelectedIndex
        End With
        With CType((BscUploadCtrl.DataSource), bcUploadCtrl)
            .Upload_Mode = UploadMode.SelectedIndex
        End With


        'Record Week 
        Dim dayMask As UInt16 = 0
        Dim dayBit As UInt16 = 0

        Dim hourMask As UInteger
        Dim hourBit As UInt16


        dayBit = 0
        dayMask = 0
        ' The nth checkbox in the collection sets bit n, so its order defines the bit layout. For
        ' example, checking the first and third boxes gives 1 + 4 = 5.
        For Each chk As CheckBox In chkRecWeeks
            If chk.Checked = True Then
                dayMask += 1 << dayBit
            End If
            dayBit += 1
        Next
        With CType((BscRecordCtrl.DataSource), bcRecordCtrl)
            .Record_Day_Week = dayMask
        End With

        'Upload Week
        dayBit = 0
        dayMask = 0
        ' Same packing for the upload weekdays, restarting from bit 0 after the counters are reset
        ' above.
        For Each chk As CheckBox In chkUplWeeks
            If chk.Checked = True Then
                dayMask += 1 << dayBit
            End If
            dayBit += 1
        Next
        With CType((BscUploadCtrl.DataSource), bcUploadCtrl)
            .Upload_Day_Week = dayMask
        End With


        hourBit = 0
        hourMask = 0
        ' chkRecHours
        For Each chk As CheckBox In chkRecHours
            If chk.Checked = True Then
                hourMask += 1 << hourBit
            End If
            hourBit += 1
        Next
        With CType((BscRecordCtrl.DataSource), bcRecordCtrl)
            .Record_Hour_Day = hourMask
        End With

        hourBit = 0
        hourMask = 0
        ' chkUploadHours
        For Each chk As CheckBox In chkUplHours
            If chk.Checked = True Then
                hourMask += 1 << hourBit
            End If
            hourBit += 1
        Next
        With CType((BscUploadCtrl.DataSource), bcUploadCtrl)
            .Upload_Hour_Day = hourMask
        End With


        'Record interval
        Dim intCount As Integer = 0
        ' Exactly six record windows, matching BscRecordITV1 to BscRecordITV6. Only the hour and
        ' minute of each picker are kept, so seconds are dropped.
        For intCount = 0 To 5
            With CType((bdRecItvs(intCount).DataSource), bcRecordITV)
                .Start_Hour = recStartTime(intCount).Value.Hour
                .Start_Minute = recStartTime(intCount).Value.Minute
                .Stop_Hour = recStopTime(intCount).Value.Hour
                .Stop_Minute = recStopTime(intCount).Value.Minute
                ' The interval label becomes seconds, for example "5 minute" gives 300.
                ' Unrecognised text falls back to 60.
                .Interval = ComboboxToSamp(recInterval(intCount).Text)
                ' The combobox text is assigned directly, relying on implicit conversion to the
                ' property's type.
                .Average = recAverage(intCount).Text
            End With
        Next


        'Upload interval
        With CType((BscUploadITV.DataSource), bcUploadITV)
            .Start_Hour = 0
            .Start_Minute = 0
            .Stop_Hour = 0
            .Stop_Minute = 0
            .Interval = ComboboxToSamp(cmbUplItv.Text)
            .Average = 1
        End With

        'tag
        For intTag As Integer = 0 To 3
            With CType((bdTagInfo(intTag).DataSource), bcTagInfo)
                ' Each of the four tags stores its enable checkbox as 1 or 0, plus its name.
                If chkTagEn(intTag).Checked = True Then
                    .ctrl = 1
                Else
                    .ctrl = 0
                End If
                .name = TagName(intTag).Text
            End With
        Next


    End Sub
#Region "SampToCombobox"
    ''' <summary>
    ''' Converts seconds into the combobox label, the reverse of ComboboxToSamp for the 17 listed
    ''' values. Any other number, for example 45, gives "1 minute". Each test runs, but the values
    ''' are distinct, so at most one can match.
    ''' </summary>
    Private Function SampToCombobox(ByVal samp As Integer) As String
        SampToCombobox = "1 minute"
        If samp = 1 Then SampToCombobox = "1 second"
        If samp = 2 Then SampToCombobox = "2 second"
        If samp = 3 Then SampToCombobox = "3 second"
        If samp = 5 Then SampToCombobox = "5 second"
        If samp = 10 Then SampToCombobox = "10 second"
        If samp = 15 Then SampToCombobox = "15 second"
        If samp = 20 Then SampToCombobox = "20 second"
        If samp = 30 Then SampToCombobox = "30 second"
        If samp = 60 Then SampToCombobox = "1 minute"
        If samp = 120 Then SampToCombobox = "2 minute"
        If samp = 180 Then SampToCombobox = "3 minute"
        If samp = 300 Then SampToCombobox = "5 minute"
        If samp = 600 Then SampToCombobox = "10 minute"
        If samp = 900 Then SampToCombobox = "15 minute"
        If samp = 1200 Then SampToCombobox = "20 minute"
        If samp = 1800 Then SampToCombobox = "30 minute"
        If samp = 3600 Then SampToCombobox = "1 hour"
    End Function
#End Region

#Region "DateTimeToSamp"
    ''' <summary>
    ''' Totals a time of day in seconds, for example 0 h 2 m 30 s gives 150. The Byte operands widen
    ''' to Integer for the multiply. The result is a UInt16, though, so anything above 65535 (for
    ''' example 19 hours = 68400) cannot fit it.
    ''' </summary>
    Private Function DateTimeToSamp(ByVal Hour As Byte, ByVal Minute As Byte, ByVal Second As Byte) As UInt16
        DateTimeToSamp = (Hour * 3600) + (Minute * 60) + Second
    End Function
#End Region

#Region "ComboboxToSamp"
    ''' <summary>
    ''' The match is exact and case-sensitive against the same labels SampToCombobox produces. Empty
    ''' or unknown text returns the default 60, the same as "1 minute".
    ''' </summary>
    Private Function ComboboxToSamp(ByVal str As String) As UInt16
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

#End Region


    ''' <summary>
    ''' The explorer's Set default and Load data from file replace the config's data; the form
    ''' shows the new values as after its own Read.
    ''' </summary>
    Private Sub mHwConfig_AfterSetRegisterData() Handles mHwConfig.AfterSetRegisterData
        ' Bound controls are refreshed first and the unbound controls are filled next. The chart
        ' is redrawn last, so it reflects the new interval values.
        RefreshAllBindingSource()
        GetFromNonBindingData()
        Dim bm As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bm)
        brushItvRec(bm)
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes every bound control re-read its current object. This is needed
    ''' whenever the objects change outside data binding, as they do after a register read or a data
    ''' replacement.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        ''System
        BscSystemInfo.ResetCurrentItem()

        ''Network
        BscNetworkInfo.ResetCurrentItem()

        ''Interval & control
        BscUploadITV.ResetCurrentItem()
        BscUploadCtrl.ResetCurrentItem()

        BscRecordITV1.ResetCurrentItem()
        BscRecordITV2.ResetCurrentItem()
        BscRecordITV3.ResetCurrentItem()
        BscRecordITV4.ResetCurrentItem()
        BscRecordITV5.ResetCurrentItem()
        BscRecordITV6.ResetCurrentItem()
        BscRecordCtrl.ResetCurrentItem()

        'Analog Input
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()

        'Digital input
        BscDigitalInfo1.ResetCurrentItem()
        BscDigitalInfo2.ResetCurrentItem()

        'AI Calibration
        BscCalibrateInfo1.ResetCurrentItem()
        BscCalibrateInfo2.ResetCurrentItem()
        BscCalibrateInfo3.ResetCurrentItem()
        BscCalibrateInfo4.ResetCurrentItem()
        BscAiCalInfo.ResetCurrentItem()
        'Tag config
        BscTagInfo1.ResetCurrentItem()
        BscTagInfo2.ResetCurrentItem()
        BscTagInfo3.ResetCurrentItem()
        BscTagInfo4.ResetCurrentItem()
    End Sub


    Private Sub RecordMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordMode.SelectedIndexChanged

        ' The tab page follows the combobox index, so the tab order must match the item order.
        ' Index 0 is the interval mode, the only one that shows and redraws the chart.
        tabRec.SelectedIndex = RecordMode.SelectedIndex
        If tabRec.SelectedIndex = 0 Then 'Interval
            RecAppBox.Text = "Multi-Interval"
            picBoxRec.Visible = True
            Dim bm As Bitmap
            bm = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bm)
            brushItvRec(bm)

        Else 'Appointment
            RecAppBox.Text = "Appointment"

            picBoxRec.Visible = False
        End If
    End Sub

    Private Sub UploadMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadMode.SelectedIndexChanged
        ' Mirrors the record-mode handler but has no chart to show or hide.
        tabUpl.SelectedIndex = UploadMode.SelectedIndex

        If tabUpl.SelectedIndex = 0 Then 'Interval
            UplAppBox.Text = "Interval"

        Else 'Appointment
            UplAppBox.Text = "Appointment"

        End If

    End Sub

    ''' <summary>
    ''' Row 1 is always enabled, and rows 2 to N are enabled where N is the total. For example, a
    ''' total of 3 enables rows 1 to 3 and disables rows 4 to 6. A value outside 1 to 6 leaves rows
    ''' 2 to 6 as they were.
    ''' </summary>
    Private Sub numTotalRec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTotalRec.ValueChanged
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
        ''Draw grap interval
        Dim bm As Bitmap
        ' The chart is redrawn on every change so it shows only the active windows.
        bm = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bm)
        brushItvRec(bm)
    End Sub

    Private Sub txtTableName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        ' An empty box shows the default name built from the model and serial, for example model
        ' "CL29" with serial "123" gives "wsv_log_CL29_123". Any other model leaves the label
        ' unchanged.
        If txtTableName.Text = "" Then
            If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                lbTableName.Text = "wsv_log_CL29_" & CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number

            ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                lbTableName.Text = "wsv_log_CL32_" & CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number

            End If
        Else
            lbTableName.Text = txtTableName.Text

        End If
    End Sub

    ''' <summary>
    ''' Reads the whole configuration when the form loads. A missing or disconnected channel shows a
    ''' message and returns before any read, leaving the form's current values.
    ''' </summary>
    Private Sub ReadOnLoad() Handles Me.Load
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected", "Utility")
                Exit Sub
            End If
        End If

        Try

            progressBar.Visible = True
            progressBar.Value = 0
            ' Each PerformStep runs before its read. The steps add up to 4+4+20+8+16+8+16+16 = 92,
            ' which is why the bar is later set to Maximum explicitly.
            progressBar.Step = 4
            progressBar.PerformStep()
            ' Register groups are read in a fixed order. The first group that returns False throws
            ' with ErrMessage, which skips every later group and the refresh of the form.
            If mHwConfig.DoRegProg("ReadSystem", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadNetwork", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadDigital", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadAnalog", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalendar", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalibrate", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadTag", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()

            'read config completely
            mHwConfig.UpdateObjectData()
            ' Runs only after every group has read successfully and UpdateObjectData has run, so
            ' the form never shows a partial read.
            RefreshAllBindingSource()
            GetFromNonBindingData()
            progressBar.Value = progressBar.Maximum

            'draw interval
            Dim bm As Bitmap
            bm = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bm)
            brushItvRec(bm)

        Catch ex As Exception
            ' Catches any failure, including those from GetFromNonBindingData or the drawing, and
            ' the Finally block hides the bar in every case.
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Handles both the toolbar button and the menu item. It repeats ReadOnLoad's sequence and adds
    ''' a confirmation and a completion message, so a change to the read order belongs in both.
    ''' </summary>
    Private Sub tsBtnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnRead.Click, mnRead.Click


        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected", "Utility")
                Exit Sub
            End If
        End If

        ' Answering No cancels before anything is sent to the device.
        If MessageBox.Show("Do you want to read register?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If


        Try

            progressBar.Visible = True
            progressBar.Value = 0
            progressBar.Step = 4
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadSystem", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadNetwork", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadDigital", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadAnalog", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalendar", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalibrate", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadTag", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If


            progressBar.Step = 16
            progressBar.PerformStep()


            'read config completely
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
            ' The Step values reach only 92, so the bar is forced to its end.
            progressBar.Value = progressBar.Maximum

            'draw interval
            Dim bm As Bitmap
            bm = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bm)
            brushItvRec(bm)
            ' Shown only after every read, refresh and redraw has succeeded.
            MessageBox.Show("Read config completely", "Utility")


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False

        End Try


    End Sub
End Class
