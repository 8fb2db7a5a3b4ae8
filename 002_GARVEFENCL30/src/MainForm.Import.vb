' Loads a binary device configuration file into the form's data-binding sources and sends several
' device commands over the current USB channel. Import_Config_File reads a 1088-byte file as
' consecutive fixed-size records, mostly 64 bytes plus four 32-byte calibration records. It
' decodes each record at fixed byte offsets into the DataSource objects of the Bsc and bd
' bindings, then calls GetFromNonBindingData once every field is assigned. The import button
' redraws the record picture box afterwards. The access and serial-number handlers each send a
' "#FF"-prefixed ASCII command ending in a carriage return, read the reply, then send a second
' command whose reply decides what the form shows.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Function"
    ''' <summary>
    ''' Lets the user pick a .cfg file, then reads it record by record into one reused buffer. Each
    ''' record starts again at offset 0, so a record's field offsets hold only within that record.
    ''' If the dialog is cancelled, nothing is read or changed and only the cursor is reset.
    ''' </summary>
    Private Sub Import_Config_File()
        Dim fs As FileStream = Nothing
        Dim dtb() As Byte
        Dim sTemp As String
        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor

        Try
            opnRec.Filter = "Config Files ( *.cfg )|*.cfg"

            If opnRec.ShowDialog() = DialogResult.OK Then
                ' A single 64-byte buffer serves every record, so a 32-byte read overwrites only
                ' its first half.
                ReDim dtb(64 - 1)
                fs = File.Open(opnRec.FileName, FileMode.Open, FileAccess.Read)
                ' 1088 is the sum of all records read below: six 64-byte general records (384),
                ' two digital-input records (128), four analog records (256), four 32-byte
                ' calibration records (128), and the record, upload and analog-cal records (192).
                If fs.Length < 1088 Then
                    Throw New EndOfStreamException("Config file is shorter than expected")
                End If

                'Read System Information
                fs.Read(dtb, 0, 64)

                i = 0
                ' Text fields are fixed-width ASCII slices. Padding bytes stay in the resulting
                ' string because nothing trims them, and bytes above 127 decode as "?".
                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                BscSystemInfo.DataSource.Model_Name = sTemp
                i += 12

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 8)
                BscSystemInfo.DataSource.FW_Version = sTemp
                i += 8

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 6)
                BscSystemInfo.DataSource.HW_Version = sTemp
                i += 6

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 8)
                BscSystemInfo.DataSource.Serial_Number = sTemp
                ' The offset advances 16 after an 8-byte serial, so Module_Name is read from
                ' offsets 42 to 53. Bytes 34 to 41 and 54 to 63 of this record are not read.
                i += 16

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                BscSystemInfo.DataSource.Module_Name = sTemp
                i += 22

                'Read Network Info
                fs.Read(dtb, 0, 64)
                i = 0

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Access_Point_Name = sTemp
                i += 32

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 16)
                BscNetworkInfo.DataSource.User_Name = sTemp
                i += 16

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 16)
                BscNetworkInfo.DataSource.Password = sTemp
                i += 16

                fs.Read(dtb, 0, 64)
                ' In this record, bytes 0 to 23 are skipped, and Remote_Host occupies offsets 24
                ' to 55.
                i = 24
                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Remote_Host = sTemp
                i += 32

                ' The port is the two bytes at offsets 56 and 57, decoded in the machine's byte
                ' order.
                BscNetworkInfo.DataSource.Remote_Port = BitConverter.ToUInt16(dtb, i)
                i += 10

                fs.Read(dtb, 0, 64)
                i = 0
                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Path = sTemp
                i += 32

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Script = sTemp
                i += 32

                fs.Read(dtb, 0, 64)
                i = 0
                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Group_Name = sTemp
                i += 32

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 16)
                BscNetworkInfo.DataSource.Group_Key = sTemp
                i += 32

                fs.Read(dtb, 0, 64)
                i = 0
                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Table_Name = sTemp
                i += 32

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscNetworkInfo.DataSource.Device_Name = sTemp
                i += 32

                ' The two digital-input records share one layout: name 0–15, unit 16–27, and three
                ' single bytes at 28–30. Byte 31 is unused, followed by the float Multiply at
                ' 32–35 and two 12-byte messages at 36–47 and 48–59.
                For j As Integer = 0 To 1
                    fs.Read(dtb, 0, 64)
                    i = 0

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 16)
                    bdDiInfos(j).DataSource.Name = sTemp
                    i += 16

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                    bdDiInfos(j).DataSource.Unit = sTemp
                    i += 12

                    ' These three use absolute indexes rather than i. The following i += 4 jumps
                    ' from 28 to 32, skipping byte 31.
                    bdDiInfos(j).DataSource.Point = dtb(28)
                    bdDiInfos(j).DataSource.Type = dtb(29)
                    bdDiInfos(j).DataSource.Control = dtb(30)
                    i += 4

                    bdDiInfos(j).DataSource.Multiply = BitConverter.ToSingle(dtb, i)
                    i += 4

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                    bdDiInfos(j).DataSource.Message_On = sTemp
                    i += 12

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                    bdDiInfos(j).DataSource.Message_Off = sTemp
                    i += 16
                Next

                ' The four analog records use the same name, unit and byte layout as the digital
                ' inputs, then eight floats at 32, 36 and so on up to 60. These fill the record
                ' exactly to byte 63.
                For j As Integer = 0 To 3
                    fs.Read(dtb, 0, 64)
                    i = 0

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 16)
                    bdAnalogs(j).DataSource.Name = sTemp
                    i += 16

                    sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 12)
                    bdAnalogs(j).DataSource.Unit = sTemp
                    i += 12

                    bdAnalogs(j).DataSource.Point = dtb(28)
                    bdAnalogs(j).DataSource.Type = dtb(29)
                    bdAnalogs(j).DataSource.Control = dtb(30)
                    i += 4

                    bdAnalogs(j).DataSource.Maximum_Input = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Minimum_Input = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Maximum_Output = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Minimum_Output = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Resister_Terminator = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Span_Compensate = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Zero_Compensate = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAnalogs(j).DataSource.Bias_Compensate = BitConverter.ToSingle(dtb, i)
                    i += 4
                Next

                For j As Integer = 0 To 3
                    ' Each calibration record is 32 bytes: four zero floats at 0–12 followed by
                    ' four span floats at 16–28.
                    fs.Read(dtb, 0, 32)
                    i = 0

                    bdAiCals(j).DataSource.Zero_0_100_mV = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Zero_0_500_mV = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Zero_0_1_Volt = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Zero_0_2_Volt = BitConverter.ToSingle(dtb, i)
                    i += 4

                    bdAiCals(j).DataSource.Span_0_100_mV = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Span_0_500_mV = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Span_0_1_Volt = BitConverter.ToSingle(dtb, i)
                    i += 4
                    bdAiCals(j).DataSource.Span_0_2_Volt = BitConverter.ToSingle(dtb, i)
                    i += 4
                Next

                'Read Record & Upload Info
                fs.Read(dtb, 0, 64)
                i = 0

                ' Six interval entries of 8 bytes each fill offsets 0 to 47: start minute, start
                ' hour, stop minute, stop hour, then two UInt16 values at +4 and +6. For example,
                ' entry 2 reads bytes 16 to 23.
                For j As Integer = 0 To 5
                    bdRecItvs(j).DataSource.Start_Minute = dtb(i + 0)
                    bdRecItvs(j).DataSource.Start_Hour = dtb(i + 1)
                    bdRecItvs(j).DataSource.Stop_Minute = dtb(i + 2)
                    bdRecItvs(j).DataSource.Stop_Hour = dtb(i + 3)
                    bdRecItvs(j).DataSource.Interval = BitConverter.ToUInt16(dtb, i + 4)
                    bdRecItvs(j).DataSource.Average = BitConverter.ToUInt16(dtb, i + 6)

                    i += 8
                Next

                ' After the loop i is 48, so the mode, day/week and total are bytes 48, 49 and 50.
                ' Byte 51 is skipped.
                BscRecordCtrl.DataSource.Record_Mode = dtb(i + 0)
                BscRecordCtrl.DataSource.Record_Day_Week = dtb(i + 1)
                BscRecordCtrl.DataSource.Record_Total = dtb(i + 2)
                i += 4
                ' Record_Hour_Day is a UInt32 at 52–55, followed by three UInt16 values at 56, 58
                ' and 60.
                BscRecordCtrl.DataSource.Record_Hour_Day = BitConverter.ToUInt32(dtb, i)
                i += 4
                BscRecordCtrl.DataSource.Delay = BitConverter.ToUInt16(dtb, i)
                i += 2
                BscRecordCtrl.DataSource.Interval = BitConverter.ToUInt16(dtb, i)
                i += 2
                BscRecordCtrl.DataSource.Average = BitConverter.ToUInt16(dtb, i)
                i += 2
                ' Roll_Over is the single byte at 62. Byte 63 is not read.
                BscRecordCtrl.DataSource.Roll_Over = dtb(i)
                i += 2

                fs.Read(dtb, 0, 64)
                i = 0

                BscUploadITV.DataSource.Start_Minute = dtb(i + 0)
                BscUploadITV.DataSource.Start_Hour = dtb(i + 1)
                BscUploadITV.DataSource.Stop_Minute = dtb(i + 2)
                BscUploadITV.DataSource.Stop_Hour = dtb(i + 3)
                BscUploadITV.DataSource.Interval = BitConverter.ToUInt16(dtb, i + 4)
                BscUploadITV.DataSource.Average = BitConverter.ToUInt16(dtb, i + 6)

                ' The upload record uses only one 8-byte interval entry. Bytes 8 to 47 are skipped
                ' so the control fields line up at 48, as in the record record.
                i += 48

                BscUploadCtrl.DataSource.Upload_Mode = dtb(i + 0)
                BscUploadCtrl.DataSource.Upload_Day_Week = dtb(i + 1)
                BscUploadCtrl.DataSource.Upload_Total = dtb(i + 2)
                i += 4

                BscUploadCtrl.DataSource.Upload_Hour_Day = BitConverter.ToUInt32(dtb, i)
                i += 12

                'Read Analog Cal setting
                fs.Read(dtb, 0, 64)
                i = 0

                ' Eight floats at 0–28 hold four zero values and then four span values, and the
                ' NTP server text fills bytes 32–63.
                BscAiCalInfo.DataSource.Zero1_1 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Zero1_2 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Zero1_3 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Zero1_4 = BitConverter.ToSingle(dtb, i)
                i += 4

                BscAiCalInfo.DataSource.Span1_1 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Span1_2 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Span1_3 = BitConverter.ToSingle(dtb, i)
                i += 4
                BscAiCalInfo.DataSource.Span1_4 = BitConverter.ToSingle(dtb, i)
                i += 4

                sTemp = System.Text.Encoding.ASCII.GetString(dtb, i, 32)
                BscAiCalInfo.DataSource.NTP_Server = sTemp
                i += 32

                fs.Close()

                ' Reached only when every record has been read and assigned, so
                ' GetFromNonBindingData sees a complete set of values.
                Call GetFromNonBindingData()
                MsgBox("Import config file complete")
            End If
        Catch ex As Exception
            ' Fields assigned before the exception keep their new values, because nothing is
            ' rolled back. GetFromNonBindingData is not called on this path.
            If Not IsNothing(fs) Then
                fs.Close()
            End If

            MsgBox("Error: " + ex.Message)
        Finally
            ' Runs on success, cancel and error alike, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Events"
    Private Sub tsBtnExport_Click(sender As System.Object, e As System.EventArgs) Handles tsBtnExport.Click
        Call Export_Config_File()
    End Sub

    Private Sub tsBtnImport_Click(sender As System.Object, e As System.EventArgs) Handles tsBtnImport.Click
        Import_Config_File()

        ' The redraw happens after every import attempt, including a cancelled or failed one. It
        ' draws onto a new bitmap sized to picBoxRec, first with drawTableRec and then with
        ' brushItvRec.
        Dim MyImage As New Bitmap(picBoxRec.Width, picBoxRec.Height)

        Call drawTableRec(MyImage)
        Call brushItvRec(MyImage)
    End Sub

    Private Sub btnAccess_Click(sender As System.Object, e As System.EventArgs) Handles btnAccess.Click
        Dim sendData() As Byte
        Dim recv() As Byte

        Dim sMessage As String

        ' Both a missing channel and a disconnected one give the same message and stop before
        ' anything is sent.
        If IsNothing(mHwConfig.CurrentChannel) Then
            MsgBox("USB Port is disconnected")
            Return
        End If

        If Not mHwConfig.CurrentChannel.Connected Then
            MsgBox("USB Port is disconnected")
            Return
        End If

        If btnAccess.Text = "Access" Then   'Access is disable, Release is enable
            ' The Integer overload gives four bytes, which ConvByteToAscii turns into the text
            ' placed after "#FFSTCL".
            sendData = BitConverter.GetBytes(1)
        Else    'status is release
            sendData = BitConverter.GetBytes(0)
        End If

        sMessage = ConvByteToAscii(sendData)
        sendData = System.Text.Encoding.ASCII.GetBytes("#FFSTCL" + sMessage + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If Not mHwConfig.CurrentChannel.SendMessage(sendData) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        ' This reply is read but not inspected. The button and group state are set only from the
        ' GTCL query that follows.
        recv = mHwConfig.CurrentChannel.GetByteData()
        sMessage = System.Text.Encoding.ASCII.GetString(recv)

        sendData = System.Text.Encoding.ASCII.GetBytes("#FFGTCL" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If Not mHwConfig.CurrentChannel.SendMessage(sendData) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        recv = mHwConfig.CurrentChannel.GetByteData()
        sMessage = System.Text.Encoding.ASCII.GetString(recv)

        ' A reply with neither marker leaves the button text and grpCal unchanged.
        If sMessage.Contains("GTCL>00") Then
            btnAccess.Text = "Access"
            grpCal.Enabled = False

        ElseIf sMessage.Contains("GTCL>01") Then
            btnAccess.Text = "Release"
            grpCal.Enabled = True
        End If

    End Sub

    Private Sub btnWrSerial_Click(sender As System.Object, e As System.EventArgs) Handles btnWrSerial.Click
        Dim sendData() As Byte
        Dim recv() As Byte

        Dim sMessage As String

        If IsNothing(mHwConfig.CurrentChannel) Then
            MsgBox("USB Port is disconnected")
            Return
        End If

        If Not mHwConfig.CurrentChannel.Connected Then
            MsgBox("USB Port is disconnected")
            Return
        End If

        ' Only the length is checked, not whether the characters are digits. Eight matches the
        ' 8-byte Serial_Number field the import reads.
        If txtWrSerial.Text.Length <> 8 Then
            MsgBox("Please complete 8 digits")
            Return
        End If

        ' Answering No exits before anything is sent to the device.
        If MsgBox("Do you want to write serial number?", vbYesNo) = MsgBoxResult.No Then  'No Button
            Exit Sub
        End If

        sendData = System.Text.Encoding.ASCII.GetBytes("#FFWSER" + txtWrSerial.Text + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If Not mHwConfig.CurrentChannel.SendMessage(sendData) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        ' The WSER reply is not inspected. Success is judged only from the SVCR reply below.
        recv = mHwConfig.CurrentChannel.GetByteData()
        sMessage = System.Text.Encoding.ASCII.GetString(recv)

        sendData = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If Not mHwConfig.CurrentChannel.SendMessage(sendData) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        recv = mHwConfig.CurrentChannel.GetByteData()
        sMessage = System.Text.Encoding.ASCII.GetString(recv)

        ' Any reply without "SVCR>OK" ends the handler silently, with no message shown.
        If sMessage.Contains("SVCR>OK") Then
            MsgBox("Write serial number completely, Please disconnect USB, and then reset module")
        End If
    End Sub

#End Region

End Class
