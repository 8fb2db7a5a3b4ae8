' Copies the stored device configuration from the binding sources' DataSource objects into the
' form's controls. It covers the serial number and table name, server settings, two digital inputs
' and four analog inputs. It also fills the record and upload day and hour masks, modes, delays,
' intervals and six record time windows. Control arrays are indexed in parallel with the
' binding-source arrays, so both must hold matching entries. The data sources must be filled
' before GetFromNonBindingData runs, since every value is read straight from them.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Xml.XPath
Imports System.Text.RegularExpressions
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '********************************************************
    ' Data Binding Arrays
    ' Variable declaration for data bindingsource of two
    ' digital inputs and four analog inputs.
    '********************************************************
    '               System's tab                            '
    ' Ai 
    ' Record Interval
    '               End System's tab                        '

    '               DI's tab                                '
    ' Digital inputs
    '               End DI's tab                            '

    Private Sub GetFromNonBindingData()
        'A. Serial Number
        Me.txtWrSerial.Text = Me.BscSystemInfo.DataSource.Serial_Number
        'B. Table Name
        Me.txtTableName.Text = Me.BscNetworkInfo.DataSource.Table_Name
        ' An empty table name leaves the text box blank, but the label shows the default name
        ' built from the serial number; for example, serial "123" gives "wsv_log_CL29_123".
        If Me.txtTableName.Text = "" Then
            Me.lbTableName.Text = "wsv_log_CL29_" & Me.BscSystemInfo.DataSource.Serial_Number
        Else
            Me.lbTableName.Text = Me.txtTableName.Text
        End If

        'B. Server Host, Port, Path, Group name, key, table name, and Device name
        Me.txtHostName.Text = Me.BscNetworkInfo.DataSource.Remote_Host
        ' A NumericUpDown throws ArgumentOutOfRangeException when assigned a value outside its
        ' Minimum and Maximum, so the stored port must fit the control's range.
        Me.numPort.Value = Me.BscNetworkInfo.DataSource.Remote_Port
        Me.txtPath.Text = Me.BscNetworkInfo.DataSource.Path
        Me.txtGroupName.Text = Me.BscNetworkInfo.DataSource.Group_Name
        Me.txtGroupKey.Text = Me.BscNetworkInfo.DataSource.Group_Key
        Me.txtTableName.Text = Me.BscNetworkInfo.DataSource.Table_Name
        Me.txtDeviceName.Text = Me.BscNetworkInfo.DataSource.Device_Name

        '***************************************************
        '       POPULATE VALUES TO DIGITAL INFO CONTROLS
        '
        For index As Integer = 0 To 1
            ' The loop runs for indexes 0 and 1, so every digital-input control array and
            ' bdDiInfos need at least two entries.
            Me.txtDiNames(index).Text = Me.bdDiInfos(index).DataSource.Name
            Me.txtDiUnits(index).Text = Me.bdDiInfos(index).DataSource.Unit
            Me.numDiPoints(index).Value = Me.bdDiInfos(index).DataSource.Point
            Me.txtDiMultiplys(index).Text = Me.bdDiInfos(index).DataSource.Multiply
            Me.txtDiOffs(index).Text = Me.bdDiInfos(index).DataSource.Message_Off
            Me.txtDiOns(index).Text = Me.bdDiInfos(index).DataSource.Message_On
            Me.chkDiCtrls(index).Checked = Me.bdDiInfos(index).DataSource.Control
            ' Type 0 selects the counter radio button and 1 selects the status one; any other
            ' value leaves both buttons as they were.
            Dim diType As Byte = Me.bdDiInfos(index).DataSource.Type
            If diType = 0 Then
                Me.radDiCounters(index).Checked = True
                Me.radDiStatuses(index).Checked = False
            ElseIf diType = 1 Then
                Me.radDiCounters(index).Checked = False
                Me.radDiStatuses(index).Checked = True
            End If
        Next
        '***************************************************
        '       POPULATE VALUES TO ANALOG INFO CONTROLS
        '
        For n As Integer = 0 To 3
            ' Indexes 0 to 3 are read, so each analog control array and bdAnalogs need at least
            ' four entries.
            Me.chkAiCtrls(n).Checked = Me.bdAnalogs(n).DataSource.Control
            Me.txtAiNames(n).Text = Me.bdAnalogs(n).DataSource.Name
            Me.txtAiUnits(n).Text = Me.bdAnalogs(n).DataSource.Unit
            Me.numAiPoints(n).Value = Me.bdAnalogs(n).DataSource.Point
            Me.txtAiMaxScls(n).Text = Me.bdAnalogs(n).DataSource.Maximum_Output
            Me.txtAiMinScls(n).Text = Me.bdAnalogs(n).DataSource.Minimum_Output
        Next

        'B. Firmware Version
        Me.txtVersion.Text = Me.BscSystemInfo.DataSource.FW_Version

        Dim I As UInt16 = 0
        Dim b As UInt16 = Me.BscRecordCtrl.DataSource.Record_Day_Week
        For Each chk As CheckBox In Me.chkRecWeeks
            chk.Checked = If(((b >> (I And &HF)) And &H1US), True, False)
            I += 1US
        Next
        I = 0
        b = Me.BscUploadCtrl.DataSource.Upload_Day_Week
        For Each chk As CheckBox In Me.chkUplWeeks
            chk.Checked = If(((b >> (I And &HF)) And &H1US), True, False)
            I += 1US
        Next
        Dim c As UInt16 = 0
        ' Each bit of the 32-bit hour mask drives one hour check box in order; for example, j =
        ' &H8001 checks boxes 0 and 15.
        Dim j As UInt32 = Me.BscRecordCtrl.DataSource.Record_Hour_Day
        For Each chk As CheckBox In Me.chkRecHours
            chk.Checked = If((j >> c) And 1UL, True, False)
            c += 1US
        Next
        c = 0
        j = Me.BscUploadCtrl.DataSource.Upload_Hour_Day
        For Each chk As CheckBox In Me.chkUplHours
            chk.Checked = If((j >> c) And 1UL, True, False)
            c += 1US
        Next

        'C. Record Mode - Sample/Uload Mode
        Me.RecordMode.SelectedIndex = Me.BscRecordCtrl.DataSource.Record_Mode
        Me.UploadMode.SelectedIndex = Me.BscUploadCtrl.DataSource.Upload_Mode

        ' Delay and Interval are turned into combo box text by SampToCombobox, which the six
        ' record windows and the upload interval below also use.
        Me.cbxStartDelay.Text = Me.SampToCombobox(Me.BscRecordCtrl.DataSource.Delay)
        Me.cbxInterval.Text = Me.SampToCombobox(Me.BscRecordCtrl.DataSource.Interval)
        Me.cbxAverage.Text = Me.BscRecordCtrl.DataSource.Average.ToString()
        ' Zero selects the first full-mode entry, and any nonzero Roll_Over selects the second.
        If Me.BscRecordCtrl.DataSource.Roll_Over = 0 Then
            Me.fullMode.SelectedIndex = 0
        Else
            Me.fullMode.SelectedIndex = 1
        End If

        '       Total Record number data is Record_Total
        Me.numTotalRec.Value = Me.BscRecordCtrl.DataSource.Record_Total

        Me.numTotalUpl.Value = Me.BscUploadCtrl.DataSource.Upload_Total

        For index As Integer = 0 To 5
            ' Only the hour and minute are stored, so today's date carries them with seconds set
            ' to zero. An hour outside 0 to 23 or a minute outside 0 to 59 makes the Date
            ' constructor throw.
            Me.recStartTime(index).Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, Me.bdRecItvs(index).DataSource.Start_Hour, Me.bdRecItvs(index).DataSource.Start_Minute, 0)
            Me.recStopTime(index).Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, Me.bdRecItvs(index).DataSource.Stop_Hour, Me.bdRecItvs(index).DataSource.Stop_Minute, 0)

            Me.recInterval(index).Text = Me.SampToCombobox(Me.bdRecItvs(index).DataSource.Interval)
            Me.recAverage(index).Text = Me.bdRecItvs(index).DataSource.Average.ToString()
        Next

        Me.cmbUplItv.Text = Me.SampToCombobox(Me.BscUploadITV.DataSource.Interval)
    End Sub

End Class
