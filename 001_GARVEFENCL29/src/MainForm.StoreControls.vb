' Copies the settings typed into the form's controls into the data objects behind its binding
' sources, and converts sampling intervals between seconds and the text shown in the interval
' combo boxes. SetToNonBindingData does the copying. It reads network fields, digital and analog
' channel fields, and weekday and hour checkbox groups packed into bitmasks. It also reads six
' recording intervals and the upload interval, using ComboboxToSamp to turn interval text into
' seconds. RefreshAllBindingSource makes every bound control re-read its current item, and the two
' mode handlers keep tab pages and group box captions in step with the record and upload mode
' selectors.
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports Client

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Simple Control'

    '-----------------------------------------------------------------
    'Analog'
    '-----------------------------------------------------------------

    '-----------------------------------------------------------------
    'Digital'
    '-----------------------------------------------------------------

    Private Sub SetToNonBindingData()
        BscNetworkInfo.DataSource.Remote_Host = txtHostName.Text
        BscNetworkInfo.DataSource.Remote_Port = numPort.Value
        Dim Path As String = ""
        ' Only leading and trailing slashes are stripped, so "/data/log/" is stored as "data/log"
        ' and inner slashes stay.
        Path = txtPath.Text.TrimStart("/"c)
        Path = Path.TrimEnd("/"c)
        BscNetworkInfo.DataSource.Path = Path
        BscNetworkInfo.DataSource.Group_Name = txtGroupName.Text
        BscNetworkInfo.DataSource.Group_Key = txtGroupKey.Text
        BscNetworkInfo.DataSource.Table_Name = txtTableName.Text
        BscNetworkInfo.DataSource.Device_Name = txtDeviceName.Text


        ' Two digital channels, so each of these control arrays and bdDiInfos needs at least two
        ' entries.
        For i As Integer = 0 To 1
            bdDiInfos(i).DataSource.Name = txtDiNames(i).Text
            bdDiInfos(i).DataSource.Unit = txtDiUnits(i).Text
            bdDiInfos(i).DataSource.Point = numDiPoints(i).Value
            bdDiInfos(i).DataSource.Message_Off = txtDiOffs(i).Text
            bdDiInfos(i).DataSource.Message_On = txtDiOns(i).Text
            ' Convert.ToSingle raises an exception for empty or non-numeric text, which stops the
            ' method with every field above already assigned.
            bdDiInfos(i).DataSource.Multiply = Convert.ToSingle(txtDiMultiplys(i).Text)
            ' Control is first reset to 0 and set to 1 only when the box is checked, so it always
            ' ends as 0 or 1.
            bdDiInfos(i).DataSource.Control = 0
            If chkDiCtrls(i).Checked = True Then
                bdDiInfos(i).DataSource.Control = 1
            End If
            ' If neither radio button is checked, Type keeps the value it already held.
            If radDiCounters(i).Checked = True Then
                bdDiInfos(i).DataSource.Type = 0
            ElseIf radDiStatuses(i).Checked = True Then
                bdDiInfos(i).DataSource.Type = 1
            End If
        Next

        For i As Integer = 0 To 3
            bdAnalogs(i).DataSource.Control = 0
            If chkAiCtrls(i).Checked = True Then
                bdAnalogs(i).DataSource.Control = 1
            End If
            bdAnalogs(i).DataSource.Name = txtAiNames(i).Text
            bdAnalogs(i).DataSource.Unit = txtAiUnits(i).Text
            bdAnalogs(i).DataSource.Point = numAiPoints(i).Value
            ' Same exception behaviour as the multiply field applies to both scale boxes.
            bdAnalogs(i).DataSource.Maximum_Output = Convert.ToSingle(txtAiMaxScls(i).Text)
            bdAnalogs(i).DataSource.Minimum_Output = Convert.ToSingle(txtAiMinScls(i).Text)

            ' The input range follows the channel's existing Type rather than anything on the
            ' form. Type 60 gets 4 to 20 and Type 47 gets 0 to 10, and any other Type leaves the
            ' input range untouched.
            If bdAnalogs(i).DataSource.Type = 60 Then
                bdAnalogs(i).DataSource.Maximum_Input = 20.0
                bdAnalogs(i).DataSource.Minimum_Input = 4.0
            ElseIf bdAnalogs(i).DataSource.Type = 47 Then
                bdAnalogs(i).DataSource.Maximum_Input = 10.0
                bdAnalogs(i).DataSource.Minimum_Input = 0.0
            End If
        Next

        BscDigitalInfo1.DataSource.Control = 0
        If chkDi1.Checked = True Then
            BscDigitalInfo1.DataSource.Control = 1
        End If

        BscRecordCtrl.DataSource.Record_Total = numTotalRec.Value
        BscUploadCtrl.DataSource.Upload_Total = 1

        ' Modes are stored as the selected combo index, the same index the handlers below use to
        ' pick tab pages; with nothing selected this is -1.
        BscRecordCtrl.DataSource.Record_Mode = RecordMode.SelectedIndex
        BscUploadCtrl.DataSource.Upload_Mode = UploadMode.SelectedIndex

        ' BitMap is 16 bits wide, enough for the weekday flags, while HourMap is 32 bits so it can
        ' hold one flag per hour of the day.
        Dim BitMap As UInt16 = 0
        Dim HourMap As UInt32 = 0
        Dim HourBit As UInt16 = 0
        Dim DayBit As UInt16 = 0
        Dim ControlChk As CheckBox

        DayBit = 0
        BitMap = 0
        For Each ControlChk In chkRecWeeks
            If ControlChk.Checked = True Then
                ' Each box sets the bit at its position in the collection, so checking the first
                ' and third boxes gives 1 + 4 = 5. Adding instead of Or gives the same result
                ' because each bit is added at most once.
                BitMap = BitMap + (1 << DayBit)
            End If
            DayBit = DayBit + 1
        Next

        BscRecordCtrl.DataSource.Record_Day_Week = BitMap


        ' Counters are reset before each group so every mask starts again at bit 0.
        DayBit = 0
        BitMap = 0
        For Each ControlChk In chkUplWeeks
            If ControlChk.Checked = True Then
                BitMap = BitMap + (1 << DayBit)
            End If
            DayBit = DayBit + 1
        Next

        BscUploadCtrl.DataSource.Upload_Day_Week = BitMap

        HourBit = 0
        HourMap = 0
        For Each ControlChk In chkRecHours
            If ControlChk.Checked = True Then
                ' For example, checking hour boxes 0 and 23 gives 1 + 8388608 = 8388609.
                HourMap = HourMap + (1 << HourBit)
            End If
            HourBit = HourBit + 1
        Next

        BscRecordCtrl.DataSource.Record_Hour_Day = HourMap


        HourBit = 0
        HourMap = 0
        For Each ControlChk In chkUplHours
            If ControlChk.Checked = True Then
                HourMap = HourMap + (1 << HourBit)
            End If
            HourBit = HourBit + 1
        Next

        BscUploadCtrl.DataSource.Upload_Hour_Day = HourMap

        ' Only hour and minute are taken from the pickers, so any seconds in their values are
        ' dropped.
        For i As Integer = 0 To 5
            bdRecItvs(i).DataSource.Start_Hour = recStartTime(i).Value.Hour
            bdRecItvs(i).DataSource.Start_Minute = recStartTime(i).Value.Minute
            bdRecItvs(i).DataSource.Stop_Hour = recStopTime(i).Value.Hour
            bdRecItvs(i).DataSource.Stop_Minute = recStopTime(i).Value.Minute
            bdRecItvs(i).DataSource.Interval = ComboboxToSamp(recInterval(i).Text)
            bdRecItvs(i).DataSource.Average = recAverage(i).Text
        Next

        ' The upload window is fixed at 00:00 to 00:00 with Average 1; only the interval comes
        ' from the form.
        BscUploadITV.DataSource.Start_Hour = 0
        BscUploadITV.DataSource.Start_Minute = 0
        BscUploadITV.DataSource.Stop_Hour = 0
        BscUploadITV.DataSource.Stop_Minute = 0
        BscUploadITV.DataSource.Interval = ComboboxToSamp(cmbUplItv.Text)
        BscUploadITV.DataSource.Average = 1
    End Sub

    ''' <summary>
    ''' Maps seconds to combo text, acting as the inverse of ComboboxToSamp for listed values. Any
    ''' value not in the list, including 0, yields "1 minute".
    ''' </summary>
    Private Function SampToCombobox(ByVal samp As Integer) As String
        Dim item As String

        item = "1 minute"

        If samp = 1 Then
            item = "1 second"

        ElseIf samp = 2 Then
            item = "2 second"
        ElseIf samp = 3 Then
            item = "3 second"
        ElseIf samp = 5 Then
            item = "5 second"
        ElseIf samp = 10 Then
            item = "10 second"
        ElseIf samp = 15 Then
            item = "15 second"
        ElseIf samp = 20 Then
            item = "20 second"
        ElseIf samp = 30 Then
            item = "30 second"
        ElseIf samp = 60 Then
            item = "1 minute"

        ElseIf samp = 120 Then
            item = "2 minute"
        ElseIf samp = 180 Then
            item = "3 minute"
        ElseIf samp = 300 Then
            item = "5 minute"
        ElseIf samp = 600 Then
            item = "10 minute"
        ElseIf samp = 900 Then
            item = "15 minute"
        ElseIf samp = 1200 Then
            item = "20 minute"
        ElseIf samp = 1800 Then
            item = "30 minute"
        ElseIf samp = 3600 Then
            item = "1 hour"
        End If

        SampToCombobox = item

    End Function

    ''' <summary>
    ''' Returns the total number of seconds, so 0 h 2 m 30 s gives 150. A total above 65535, such as
    ''' 18:13:00 (65580), does not fit the UInt16 and raises an OverflowException under default
    ''' checking.
    ''' </summary>
    Private Function DateTimeToSamp(ByVal Hour As Byte, ByVal Minute As Byte, ByVal Second As Byte) As UInt16

        Dim SamplingTime As UInt16


        SamplingTime = Hour * 3600 + Minute * 60 + Second

        DateTimeToSamp = SamplingTime

    End Function

    ''' <summary>
    ''' Matching is exact and case-sensitive, so unknown or empty text falls back to 60 seconds. For
    ''' example, "1 minutes" becomes 60.
    ''' </summary>
    Private Function ComboboxToSamp(ByVal str As String) As UInt16
        Dim SampTime As UInt16

        SampTime = 60


        If str = "1 second" Then
            SampTime = 1
        ElseIf str = "2 second" Then
            SampTime = 2
        ElseIf str = "3 second" Then
            SampTime = 3
        ElseIf str = "5 second" Then
            SampTime = 5
        ElseIf str = "10 second" Then
            SampTime = 10
        ElseIf str = "15 second" Then
            SampTime = 15
        ElseIf str = "20 second" Then
            SampTime = 20
        ElseIf str = "30 second" Then
            SampTime = 30
        ElseIf str = "1 minute" Then
            SampTime = 60
        ElseIf str = "2 minute" Then
            SampTime = 120
        ElseIf str = "3 minute" Then
            SampTime = 180
        ElseIf str = "5 minute" Then
            SampTime = 300
        ElseIf str = "10 minute" Then
            SampTime = 600
        ElseIf str = "15 minute" Then
            SampTime = 900
        ElseIf str = "20 minute" Then
            SampTime = 1200
        ElseIf str = "30 minute" Then
            SampTime = 1800
        ElseIf str = "1 hour" Then
            SampTime = 3600
        End If

        ComboboxToSamp = SampTime
    End Function

    ''' <summary>
    ''' ResetCurrentItem makes the bound controls re-read the current object, so values changed in
    ''' the data sources from code appear on screen.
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
    End Sub


    Private Sub RecordMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordMode.SelectedIndexChanged
        ' The combo index selects the tab page directly, so the combo items and tab pages must be
        ' in the same order.
        tabRec.SelectedIndex = RecordMode.SelectedIndex

        If tabRec.SelectedIndex = 0 Then
            RecAppBox.Text = "Multi-Interval"
            picBoxRec.Visible = True
            ' A new bitmap sized to the picture box is created on each selection and handed first
            ' to drawTableRec, then to brushItvRec.
            Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height) : drawTableRec(bmp) : brushItvRec(bmp)
        Else
            RecAppBox.Text = "Appointment"
            picBoxRec.Visible = False
        End If

    End Sub

    Private Sub UploadMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadMode.SelectedIndexChanged
        ' Uses the same index-to-tab mapping as the record mode handler, so upload combo items
        ' must also match the tab order.
        tabUpl.SelectedIndex = UploadMode.SelectedIndex

        If tabUpl.SelectedIndex = 0 Then
            UplAppBox.Text = "Interval"
        Else
            UplAppBox.Text = "Appointment"
        End If
    End Sub

End Class
