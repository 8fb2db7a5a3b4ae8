' Copies configuration held in the form's binding objects into controls that are not data-bound:
' serial number and firmware version, network settings, two digital inputs, four analog channels,
' and the record and upload schedules. The digital inputs are pushed from their controls into
' their data sources and then read back. Day and hour bitmasks are unpacked bit by bit into
' checkbox collections. The data sources and the control arrays must be filled before this runs,
' because every index is read without a check.
Imports MELVANEX.Communication
Imports MELVANEX.UnitTypes
Imports MELVANEX.Installation

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ' analog config controls

    ' pulse counter config controls

    Public Property CL29 As CL29

    Private Sub GetFromNonBindingData()

        '//////////////////////////////////////////////////////////
        ' SYSTEM

        txtWrSerial.Text = BscSystemInfo.DataSource.Serial_Number


        '//////////////////////////////////////////////////////////
        ' COM

        txtTableName.Text = BscNetworkInfo.DataSource.Table_Name
        ' With no stored table name, the label shows a default built from the model and serial,
        ' for example CL29 with serial 123 gives wsv_log_CL29_123; any other model leaves the
        ' label as it was.
        If txtTableName.Text = "" Then
            If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                lbTableName.Text = "wsv_log_CL29_" & BscSystemInfo.DataSource.Serial_Number
            ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                lbTableName.Text = "wsv_log_CL32_" & BscSystemInfo.DataSource.Serial_Number
            End If
        Else
            lbTableName.Text = txtTableName.Text
        End If
        txtHostName.Text = BscNetworkInfo.DataSource.Remote_Host
        numPort.Value = BscNetworkInfo.DataSource.Remote_Port
        txtPath.Text = BscNetworkInfo.DataSource.Path
        txtGroupName.Text = BscNetworkInfo.DataSource.Group_Name
        txtGroupKey.Text = BscNetworkInfo.DataSource.Group_Key
        txtTableName.Text = BscNetworkInfo.DataSource.Table_Name
        txtDeviceName.Text = BscNetworkInfo.DataSource.Device_Name


        '//////////////////////////////////////////////////////////
        ' PULSE COUNTERS & STATUS

        For di As Integer = 0 To 1

            ' populate from controls to datasources !
            bdDiInfos(di).DataSource.Name = txtDiNames(di).Text
            ' Controls are written into the data source first, then read back below, so each
            ' control ends up showing the value the data source kept after assignment.
            bdDiInfos(di).DataSource.Unit = txtDiUnits(di).Text
            bdDiInfos(di).DataSource.Point = numDiPoints(di).Value
            bdDiInfos(di).DataSource.Multiply = txtDiMultiplys(di).Text
            bdDiInfos(di).DataSource.Message_Off = txtDiOffs(di).Text
            bdDiInfos(di).DataSource.Message_On = txtDiOns(di).Text
            bdDiInfos(di).DataSource.Control = chkDiCtrls(di).Checked

            ' so that we can see changes from user
            txtDiNames(di).Text = bdDiInfos(di).DataSource.Name
            txtDiUnits(di).Text = bdDiInfos(di).DataSource.Unit
            numDiPoints(di).Value = bdDiInfos(di).DataSource.Point
            txtDiMultiplys(di).Text = bdDiInfos(di).DataSource.Multiply
            txtDiOffs(di).Text = bdDiInfos(di).DataSource.Message_Off
            txtDiOns(di).Text = bdDiInfos(di).DataSource.Message_On
            chkDiCtrls(di).Checked = bdDiInfos(di).DataSource.Control

            ' Type 0 selects the counter option and 1 the status option; any other value leaves
            ' both radio buttons as they were.
            Dim type As Byte = bdDiInfos(di).DataSource.Type
            If type = 0 Then
                radDiCounters(di).Checked = True
                radDiStatuses(di).Checked = False
            ElseIf type = 1 Then
                radDiCounters(di).Checked = False
                radDiStatuses(di).Checked = True
            End If

        Next


        '//////////////////////////////////////////////////////////
        ' ANALOGS

        For ai As Integer = 0 To 3

            chkAiCtrls(ai).Checked = bdAnalogs(ai).DataSource.Control
            txtAiNames(ai).Text = bdAnalogs(ai).DataSource.Name
            txtAiUnits(ai).Text = bdAnalogs(ai).DataSource.Unit
            numAiPoints(ai).Value = bdAnalogs(ai).DataSource.Point
            txtAiMaxScls(ai).Text = bdAnalogs(ai).DataSource.Maximum_Output
            txtAiMinScls(ai).Text = bdAnalogs(ai).DataSource.Minimum_Output
        Next


        txtVersion.Text = BscSystemInfo.DataSource.FW_Version


        '//////////////////////////////////////////////////////////
        ' RECORD & UPLOAD CONTROL


        ' RECORD
        Dim idx As UInt16 = 0
        ' Bit n of the mask drives the nth checkbox in collection order, so a mask of 5 (binary
        ' 101) checks the first and third boxes; the shift amount is limited to 0–15 by the And.
        Dim day_mask As UInt16 = BscRecordCtrl.DataSource.Record_Day_Week
        For Each chk As CheckBox In chkRecWeeks
            chk.Checked = (day_mask >> (idx And &HF)) And 1
            idx += 1
        Next

        ' UPLOAD
        idx = 0
        day_mask = BscUploadCtrl.DataSource.Upload_Day_Week
        For Each chk As CheckBox In chkUplWeeks
            chk.Checked = (day_mask >> (idx And &HF)) And 1
            idx += 1
        Next

        idx = 0
        ' The hour mask is 32 bits wide, and hour checkbox n follows bit n, so a mask of 1 checks
        ' only the first hour box.
        Dim hour_mask As UInt32 = BscRecordCtrl.DataSource.Record_Hour_Day
        For Each chk As CheckBox In chkRecHours
            chk.Checked = (hour_mask >> (idx) And 1) <> 0
            idx += 1
        Next

        idx = 0
        hour_mask = BscUploadCtrl.DataSource.Upload_Hour_Day
        For Each chk As CheckBox In chkUplHours
            chk.Checked = (hour_mask >> (idx) And 1) <> 0
            idx += 1
        Next


        ' Mode values are used directly as list positions, so each one must be a valid index into
        ' its combo box's items or the assignment throws.
        RecordMode.SelectedIndex = BscRecordCtrl.DataSource.Record_Mode
        UploadMode.SelectedIndex = BscUploadCtrl.DataSource.Upload_Mode

        ' NumericUpDown.Value throws if the total lies outside the control's Minimum and Maximum.
        numTotalRec.Value = BscRecordCtrl.DataSource.Record_Total
        numTotalUpl.Value = BscUploadCtrl.DataSource.Upload_Total

        For i As Integer = 0 To 5
            ' Only the time of day matters here, and today's date just fills the other fields; the
            ' hour must be 0–23 and the minute 0–59 or the DateTime constructor throws.
            recStartTime(i).Value = New System.DateTime( _
                    Date.Now.Year, Date.Now.Month, Date.Now.Day, _
                    bdRecItvs(i).DataSource.Start_Hour, bdRecItvs(i).DataSource.Start_Minute, 0)
            recStopTime(i).Value = New System.DateTime( _
                    Date.Now.Year, Date.Now.Month, Date.Now.Day, _
                    bdRecItvs(i).DataSource.Stop_Hour, bdRecItvs(i).DataSource.Stop_Minute, 0)
            ' The stored interval is shown as the text that SampToCombobox returns for it.
            recInterval(i).Text = SampToCombobox(bdRecItvs(i).DataSource.Interval)

            If bdRecItvs(i).DataSource.Average Then
                recAverage(i).Text = bdRecItvs(i).DataSource.Average.ToString()
            Else
                recAverage(i).Text = bdRecItvs(i).DataSource.Average.ToString()
            End If

        Next

        ' The upload interval uses the same SampToCombobox conversion as the record intervals.
        cmbUplItv.Text = SampToCombobox(BscUploadITV.DataSource.Interval)

    End Sub


End Class
