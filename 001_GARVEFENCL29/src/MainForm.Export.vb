' Saves the form's current settings to a user-chosen .cfg file as a fixed-layout binary image,
' built record by record in one reusable 64-byte buffer. Export_Config_File reads each settings
' group's DataSource in a fixed order: system info, network info, digital and analog channels,
' calibration, then recording and upload schedules. It writes every field at a fixed offset,
' writes the filled part of the buffer, then clears it for the next record. Text is ASCII in
' zero-padded slots and numbers are the leading bytes of their BitConverter form, so the file
' layout rests only on this order and these slot widths. When every field fits, the file is 1088
' bytes: fifteen 64-byte records and four 32-byte calibration records.
Imports GARVEFEN.MELVANEX.Utility

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is written unless the save dialog returns OK; a cancel falls straight through to
    ''' Finally. The method returns nothing and reports success or failure only through a message
    ''' box.
    ''' </summary>
    Private Sub Export_Config_File()
        Me.Cursor = Cursors.WaitCursor
        ' Declared outside Try so the Catch block can close a stream that was opened before the
        ' failure.
        Dim fs As IO.FileStream = Nothing

        Try

            Dim configData() As Byte
            Dim byteData() As Byte

            Dim nPos As Integer

            Dim i As Integer

            svRec.Filter = "Config Files ( *.cfg )|*.cfg"
            If svRec.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' 64 bytes is the largest record written. configData's allocation is only a
                ' placeholder, since each later assignment replaces it with a new array.
                ReDim byteData(63)
                ReDim configData(63)
                ' FileMode.Create truncates an existing file before SetToNonBindingData runs or
                ' any field is read, so a failure from here on leaves a shorter or empty file in
                ' place of the old one.
                fs = IO.File.Open(svRec.FileName, IO.FileMode.Create)

                ' Update Variables 
                SetToNonBindingData()

                ' Starting from an all-zero buffer makes every unused byte of a text slot a zero
                ' pad, and an empty string leaves its whole slot zero.
                Array.Clear(byteData, 0, byteData.Length)

                ' Export Config Info 
                nPos = 0
                Dim strData As String

                strData = BscSystemInfo.DataSource.Model_Name
                ' GetBytes does not truncate, so each string must be no longer than its slot (12
                ' here) or its tail lands in the next field's bytes. A string running past byte 63
                ' raises ArgumentException, and a Nothing string raises NullReferenceException,
                ' both ending in Catch. Characters outside ASCII become '?'.
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 12

                strData = BscSystemInfo.DataSource.FW_Version
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 8

                strData = BscSystemInfo.DataSource.HW_Version
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 6

                strData = BscSystemInfo.DataSource.Serial_Number
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 8

                ' Slots so far are model 0–11, firmware 12–19, hardware 20–25 and serial 26–33.
                ' This fixed six-byte constant fills 34–39 and is the same in every exported file.
                Dim TEMP_SN As Byte() = New Byte() {&H0, &H50, &HC2, &H3D, &H41, &H1}
                configData = TEMP_SN
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 6)
                nPos += 6

                ' GetBytes(1511) yields the four bytes of an Integer in machine order. Copying the
                ' first two keeps the low 16 bits on a little-endian machine, at offsets 40–41.
                configData = BitConverter.GetBytes(1511)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                nPos += 2

                ' When Model_Name is CL29 or CL32, that same text is written again at offset 42,
                ' and its 22-byte slot brings nPos to 64.
                If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                    strData = "CL29"
                ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                    strData = "CL32"
                End If
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 22

                ' Only nPos bytes are written, so this record is 12 + 52 bytes long.
                fs.Write(byteData, 0, nPos)

                ' Export Network Info 
                Array.Clear(byteData, 0, byteData.Length)
                ' Second record: access point name at 0–31, user name at 32–47 and password at
                ' 48–63, all as ASCII text.
                nPos = 0
                strData = BscNetworkInfo.DataSource.Access_Point_Name
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                strData = BscNetworkInfo.DataSource.User_Name
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 16

                strData = BscNetworkInfo.DataSource.Password
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 16

                fs.Write(byteData, 0, nPos)

                ' Network Info 
                Array.Clear(byteData, 0, byteData.Length)
                nPos = 0
                ' The third record starts with a fixed 24-byte table copied unchanged to offsets
                ' 0–23; the form's values play no part in it. Remote_Host then takes 24–55.
                Dim TEMP_IPADDRS As Byte() = New Byte() {&HC0, &HA8, 0, 1, &HC0, &HA8, 0, 2, _
                                                         &HFF, &HFF, &HFF, 0, &HC0, &HA8, 0, 3, _
                                                         &HC0, &HA8, 0, 4, &HC0, &HA8, 0, 5}
                configData = TEMP_IPADDRS
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 24)
                nPos += 24

                strData = BscNetworkInfo.DataSource.Remote_Host
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                ' Only the first two bytes of Remote_Port's BitConverter form are kept, at 56–57.
                ' nPos then jumps by 8, so bytes 58–63 stay zero and the record ends at 64.
                configData = BitConverter.GetBytes(BscNetworkInfo.DataSource.Remote_Port)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                nPos += 8

                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)

                ' Export Network Info 
                nPos = 0
                ' Records four to six each pair two 32-byte text slots (Path/Script,
                ' Group_Name/Group_Key, Table_Name/Device_Name) to fill exactly 64 bytes.
                strData = BscNetworkInfo.DataSource.Path
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                strData = BscNetworkInfo.DataSource.Script
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)

                nPos = 0
                strData = BscNetworkInfo.DataSource.Group_Name
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                strData = BscNetworkInfo.DataSource.Group_Key
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)

                nPos = 0
                strData = BscNetworkInfo.DataSource.Table_Name
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                strData = BscNetworkInfo.DataSource.Device_Name
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)

                ' Export Dint Ctrl Info 
                nPos = 0
                ' There are two digital channels, bdDiInfos(0) and (1). Each has its name at 0–15,
                ' its unit at 16–27, then one byte each for Point, Type and Control at 28–30.
                For i = 0 To 1
                    strData = bdDiInfos(i).DataSource.Name
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 16
                    strData = bdDiInfos(i).DataSource.Unit
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 12
                    ' Each single-byte field takes the first byte of the value's BitConverter
                    ' form, which is the low byte on a little-endian machine, so a value above 255
                    ' loses its upper bits.
                    configData = BitConverter.GetBytes(bdDiInfos(i).DataSource.Point)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    nPos += 1
                    configData = BitConverter.GetBytes(bdDiInfos(i).DataSource.Type)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    nPos += 1
                    configData = BitConverter.GetBytes(bdDiInfos(i).DataSource.Control)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    ' Advancing by 2 leaves byte 31 as a zero pad, so Multiply starts at offset
                    ' 32.
                    nPos += 2

                    ' Multiply fills 32–35, Message_On 36–47 and Message_Off 48–63.
                    configData = BitConverter.GetBytes(bdDiInfos(i).DataSource.Multiply)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    strData = bdDiInfos(i).DataSource.Message_On
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 12
                    strData = bdDiInfos(i).DataSource.Message_Off
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 16
                    ' Each digital channel is its own record of 2 × 12 + 40 bytes.
                    fs.Write(byteData, 0, nPos)
                    ' Clearing and resetting nPos here makes the next channel start from a zeroed
                    ' buffer at offset 0.
                    Array.Clear(byteData, 0, byteData.Length)
                    nPos = 0
                Next

                ' Export Anal In Info 
                For i = 0 To 3
                    ' Four analog channels share the digital layout for bytes 0–31 (name, unit,
                    ' Point, Type, Control, pad). Eight four-byte values from Maximum_Input to
                    ' Bias_Compensate follow at 32, 36, … 60, ending exactly at 64.
                    strData = bdAnalogs(i).DataSource.Name
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 16
                    strData = bdAnalogs(i).DataSource.Unit
                    System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                    nPos += 12
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Point)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    nPos += 1
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Type)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    nPos += 1
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Control)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 1)
                    nPos += 2

                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Maximum_Input)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Minimum_Input)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Maximum_Output)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Minimum_Output)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Resister_Terminator)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Span_Compensate)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Zero_Compensate)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAnalogs(i).DataSource.Bias_Compensate)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    ' Unlike the other records, each analog channel writes the whole 64-byte
                    ' buffer, so the record is always 64 bytes with zeros after nPos. nPos (12
                    ' + 52) must not exceed 64.
                    fs.Write(byteData, 0, byteData.Length)
                    Array.Clear(byteData, 0, byteData.Length)
                    nPos = 0
                Next

                ' Export Analog Calibration Info 
                For i = 0 To 3
                    ' Four calibration records of 32 bytes each hold four zero values then four
                    ' span values, in the field order shown, each as the first four bytes of its
                    ' BitConverter form.
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Zero_0_100_mV)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Zero_0_500_mV)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Zero_0_1_Volt)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Zero_0_2_Volt)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Span_0_100_mV)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Span_0_500_mV)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Span_0_1_Volt)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    configData = BitConverter.GetBytes(bdAiCals(i).DataSource.Span_0_2_Volt)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                    nPos += 4
                    ' Only nPos = 32 bytes are written, so these four are the only records shorter
                    ' than 64 bytes.
                    fs.Write(byteData, 0, nPos)
                    Array.Clear(byteData, 0, byteData.Length)
                    nPos = 0
                Next

                ' Export ITV Info 
                For i = 0 To 5
                    ' Six recording intervals are packed back to back with no clearing between
                    ' them: entry i takes bytes 8i to 8i+7, e.g. entry 5 at 40–47. CByte rounds to
                    ' the nearest integer and raises OverflowException for a value outside 0–255,
                    ' which ends the export in Catch.
                    byteData(nPos + 0) = CByte(bdRecItvs(i).DataSource.Start_Minute)
                    byteData(nPos + 1) = CByte(bdRecItvs(i).DataSource.Start_Hour)
                    byteData(nPos + 2) = CByte(bdRecItvs(i).DataSource.Stop_Minute)
                    byteData(nPos + 3) = CByte(bdRecItvs(i).DataSource.Stop_Hour)
                    nPos += 4
                    ' Interval and Average keep two bytes each, the low 16 bits on a little-endian
                    ' machine.
                    configData = BitConverter.GetBytes(bdRecItvs(i).DataSource.Interval)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                    nPos += 2
                    configData = BitConverter.GetBytes(bdRecItvs(i).DataSource.Average)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                    nPos += 2
                Next

                ' Export Record Ctrl 
                byteData(nPos + 0) = BscRecordCtrl.DataSource.Record_Mode
                byteData(nPos + 1) = BscRecordCtrl.DataSource.Record_Day_Week
                byteData(nPos + 2) = BscRecordCtrl.DataSource.Record_Total
                byteData(nPos + 3) = 0
                nPos += 4
                ' Mode, day-of-week and total go to bytes 48–50 and byte 51 is zeroed. Those three
                ' are assigned straight into the Byte array, so each value must fit in a Byte.
                ' Record_Hour_Day then fills 52–55.
                configData = BitConverter.GetBytes(BscRecordCtrl.DataSource.Record_Hour_Day)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                ' The field takes 12 bytes, and the first four hold Record_Hour_Day. The
                ' buffer now holds 48 + 4 + 12 bytes.
                nPos += 12
                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)
                nPos = 0

                ' Export Upload ITV Info 
                For i = 0 To 5
                    ' Unlike the recording loop, i selects nothing here: each of the six 8-byte
                    ' entries repeats the single BscUploadITV values. This keeps the same 48-byte
                    ' schedule block as the recording record.
                    byteData(nPos + 0) = CByte(BscUploadITV.DataSource.Start_Minute)
                    byteData(nPos + 1) = CByte(BscUploadITV.DataSource.Start_Hour)
                    byteData(nPos + 2) = CByte(BscUploadITV.DataSource.Stop_Minute)
                    byteData(nPos + 3) = CByte(BscUploadITV.DataSource.Stop_Hour)
                    nPos += 4
                    configData = BitConverter.GetBytes(BscUploadITV.DataSource.Interval)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                    nPos += 2
                    configData = BitConverter.GetBytes(BscUploadITV.DataSource.Average)
                    Array.ConstrainedCopy(configData, 0, byteData, nPos, 2)
                    nPos += 2
                Next

                ' Export Upload Ctrl 
                byteData(nPos + 0) = BscUploadCtrl.DataSource.Upload_Mode
                byteData(nPos + 1) = BscUploadCtrl.DataSource.Upload_Day_Week
                byteData(nPos + 2) = BscUploadCtrl.DataSource.Upload_Total
                byteData(nPos + 3) = 0
                nPos += 4
                ' The upload control block mirrors the recording one: mode, day-of-week and total
                ' at 48–50, a zero at 51, Upload_Hour_Day at 52–55, and zeros up to 63.
                configData = BitConverter.GetBytes(BscUploadCtrl.DataSource.Upload_Hour_Day)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 12
                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)
                nPos = 0

                ' Export Analog Calibration info 
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_1)
                ' Last record: four Zero1 values at 0–15, four Span1 values at 16–31, then the
                ' NTP_Server text at 32–63.
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_2)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_3)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_4)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_1)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_2)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_3)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4
                configData = BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_4)
                Array.ConstrainedCopy(configData, 0, byteData, nPos, 4)
                nPos += 4

                strData = BscAiCalInfo.DataSource.NTP_Server
                System.Text.Encoding.ASCII.GetBytes(strData, 0, strData.Length, byteData, nPos)
                nPos += 32

                fs.Write(byteData, 0, nPos)
                Array.Clear(byteData, 0, byteData.Length)
                nPos = 0

                ' The success message appears only after every record above is written and the
                ' stream is closed.
                fs.Close()

                MessageBox.Show("Export config file complete", "Utility")
            End If

        Catch ex As System.Exception
            ' fs is Nothing if the failure came before or during File.Open, so the check avoids a
            ' second exception inside the handler. Records already written stay in the file.
            If Not IsNothing(fs) Then fs.Close()
            MessageBox.Show("Error: " + ex.Message, "Utility")
        Finally
            ' Restores the cursor set at the start on every path: success, failure or a cancelled
            ' dialog.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
