' Runs three operator actions over the current hardware channel and the save dialog. Reading the
' logger asks the device for its entry count, resets its read index to zero, then pulls one entry
' per request into the text box and offers to save the text. Clearing sends one command and
' empties the text box only when the device confirms. Exporting writes the bound configuration
' objects to a binary .cfg file of fixed-size little-endian records, most of them 64 bytes. Each
' record is built in one reusable buffer that is cleared and refilled from offset zero before the
' next record.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a three-step exchange, each step a send followed by reading the reply bytes as ASCII:
    ''' LGNM for the count, LOGM to set the index, then RLOG once per entry. A failed send shows the
    ''' channel's error text. The text box is emptied first, so a failed read leaves no earlier
    ''' entries behind.
    ''' </summary>
    Private Sub btnRdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdLog.Click
        txtLogger.Text = ""
        ' A missing channel and a closed one get the same message, and nothing is sent.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Dim Msg() As Byte
        Dim RecvData() As Byte

        Msg = System.Text.Encoding.ASCII.GetBytes("#FFLGNM" + vbCr)
        ' The timeout is set again before every send in this handler, so each wait for a reply
        ' uses the same value.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(Msg) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utiliyty")
        Else
            RecvData = mHwConfig.CurrentChannel.GetByteData
            Dim RecvStr As String
            Dim entryCount As UInt32
            RecvStr = System.Text.Encoding.ASCII.GetString(RecvData)
            ' Replies are matched by substring, so the prefix may appear anywhere in the text.
            ' When the LGNM prefix is absent, entryCount keeps its default of zero and the read
            ' loop below runs no times.
            If RecvStr.Contains("LGNM>") Then
                Dim countBytes() As Byte
                ' The 16 characters after the five-character prefix are converted to bytes. The
                ' first four bytes are read as an unsigned 32-bit count in the platform's byte
                ' order, so bytes 05 00 00 00 give a count of 5.
                countBytes = ConvValueAsciiToByte(RecvStr.Substring(5, 16), 16)
                entryCount = BitConverter.ToUInt32(countBytes, 0)
                If entryCount = 0 Then
                    MessageBox.Show("Logger state is empty", "Utility")
                    Exit Sub
                End If
            End If


            ' Integer zero becomes four zero bytes. These are turned into ASCII text and appended
            ' to LOGM, so reading starts from index zero.
            Msg = BitConverter.GetBytes(0)
            RecvStr = ConvByteToAscii(Msg)
            Msg = System.Text.Encoding.ASCII.GetBytes("#FFLOGM" + RecvStr + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(Msg) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Else
                RecvData = mHwConfig.CurrentChannel.GetByteData
                RecvStr = System.Text.Encoding.ASCII.GetString(RecvData)

                ' Only an explicit error reply stops the read here; any other reply lets the entry
                ' loop run.
                If RecvStr.Contains("LOGM>ERROR") Then
                    MessageBox.Show("Index of logger state is error", "Utility")
                Else
                    Dim i As Integer
                    ' Sends RLOG once for each entry the logger reported.
                    For i = 0 To CLng(entryCount) - 1
                        ' Each RLOG request carries no index, so the code relies on the device
                        ' moving forward from the position set by LOGM.
                        Msg = System.Text.Encoding.ASCII.GetBytes("#FFRLOG" + vbCr)
                        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                        If mHwConfig.CurrentChannel.SendMessage(Msg) = False Then
                            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                            Exit Sub
                        End If
                        RecvData = mHwConfig.CurrentChannel.GetByteData
                        RecvStr = System.Text.Encoding.ASCII.GetString(RecvData)

                        ' An error reply ends the loop early, but the code still reaches the save
                        ' prompt with the entries already shown.
                        If RecvStr.Contains("RLOG>ERROR") Then
                            Exit For

                        Else
                            ' A line break goes before each entry, so the text begins with an
                            ' empty line and entries never run together.
                            txtLogger.Text += vbCrLf

                            ' Substring(5) strips the five-character "RLOG>" prefix and assumes
                            ' that prefix starts the reply.
                            txtLogger.Text += RecvStr.Substring(5)
                            ' Moving the caret to the end and scrolling keeps the newest entry
                            ' visible while the loop runs.
                            txtLogger.SelectionStart = Len(txtLogger.Text)
                            txtLogger.ScrollToCaret()
                        End If
                    Next

                    ' The save prompt appears whether the loop read every entry or stopped at an
                    ' error reply.
                    If MessageBox.Show("Read logger state complete. Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Try
                            Cursor = Cursors.WaitCursor
                            svRec.Filter = "Text Files ( *.txt )|*.txt"
                            If svRec.ShowDialog = DialogResult.OK Then
                                Dim sfileStream As StreamWriter
                                ' Passing False for append means an existing file of that name is
                                ' overwritten, not extended.
                                sfileStream = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                                ' The inner Finally closes the writer even when Write throws. The
                                ' outer Catch then reports the exception, and the outer Finally
                                ' restores the cursor.
                                Try
                                    sfileStream.Write(txtLogger.Text)
                                Finally
                                    sfileStream.Close()
                                End Try
                                MessageBox.Show("Save file completely", "Utility")
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error! " & ex.Message, "Utility")
                        Finally
                            Cursor = Cursors.Default
                        End Try
                    End If
                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends LOC2 once. The text box is cleared and success reported
    ''' only for a reply containing "LOC2&gt;EMPTY"; any other reply ends the handler without a
    ''' message.
    ''' </summary>
    Private Sub btnClrLog_Click(sender As System.Object, e As System.EventArgs) Handles btnClrLog.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If


        If MessageBox.Show("Do you want to clear all logger state?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Dim Msg() As Byte
            Dim RecvData() As Byte
            Dim strReply$

            Msg = System.Text.Encoding.ASCII.GetBytes("#FFLOC2" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' A failed send shows the channel's error text and leaves the text box as it was.
            If mHwConfig.CurrentChannel.SendMessage(Msg) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Else
                RecvData = mHwConfig.CurrentChannel.GetByteData
                strReply = System.Text.Encoding.ASCII.GetString(RecvData)

                If strReply.Contains("LOC2>EMPTY") Then
                    txtLogger.Text = ""
                    MessageBox.Show("Clear all logger state successful", "Utility")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the configuration as a series of fixed-length records. Each record is built in the
    ''' 64-byte buffer data, with idx tracking the write position, then passed to fs.Write. Strings
    ''' go in as raw ASCII with no length byte and are padded by the zeros that Array.Clear leaves.
    ''' Numbers go in through BitConverter, cut to the field width. Any exception closes the file if
    ''' it was opened and shows the message, and Finally restores the cursor.
    ''' </summary>
    Private Sub Export_Config_File()
        Cursor = Cursors.WaitCursor

        Dim fs As FileStream = Nothing

        Try

            svRec.Filter = "Config Files ( *.cfg )|*.cfg"
            If svRec.ShowDialog = DialogResult.OK Then
                Dim idx As Integer = 0
                Dim data(63) As Byte
                Dim temp() As Byte
                Dim strTmp As String
                ' FileMode.Create truncates an existing file, so a new export replaces the old
                ' contents.
                fs = File.Open(svRec.FileName, FileMode.Create)

                ' Called before any binding source below is read.
                SetToNonBindingData()

                'Write System_Info
                Array.Clear(data, 0, data.Length)
                ' System record layout: model name at 0 (12 bytes), firmware at 12 (8), hardware
                ' at 20 (6), serial at 26 (8), a fixed 6-byte block at 34, a 2-byte value at 40
                ' and the model text at 42. The final idx += 22 pads the record to 64 bytes. Each
                ' string must fit its field, since a longer one runs into the bytes of the next
                ' field.
                idx = 0
                strTmp = DirectCast(BscSystemInfo.DataSource, bcSystemInfo).Model_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 12
                strTmp = DirectCast(BscSystemInfo.DataSource, bcSystemInfo).FW_Version
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 8
                strTmp = DirectCast(BscSystemInfo.DataSource, bcSystemInfo).HW_Version
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 6
                strTmp = DirectCast(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                'Lib_Date
                idx += 8
                temp = {0, 80, 194, 61, 65, 1}
                Array.ConstrainedCopy(temp, 0, data, idx, 6)

                idx += 6
                temp = BitConverter.GetBytes(1511)
                ' Only the low two bytes of the four-byte integer are copied, in the platform's
                ' byte order.
                Array.ConstrainedCopy(temp, 0, data, idx, 2)

                idx += 2
                ' Only the two listed model names pick the text written at offset 42.
                If DirectCast(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                    strTmp = "CL29"
                ElseIf DirectCast(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                    strTmp = "CL32"
                End If
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 22
                ' Writes 12 + 8 + 6 + 8 + 6 + 2 + 22 = 64 bytes.
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                ' Network record: access point name 32 bytes, user name 16 and password 16, 64
                ' bytes in total.
                idx = 0
                'Write Network_Info
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Access_Point_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).User_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 16
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Password
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 16
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                idx = 0
                ' A fixed 24-byte table fills offsets 0 to 23. The step idx += 3 * 8 matches its
                ' 24 entries, and changing one without the other shifts every field after it.
                temp = {&HC0, &HA8, 0, 1, &HC0, &HA8, 0, 2, &HFF, &HFF, &HFF, 0, _
                                  &HC0, &HA8, 0, 3, &HC0, &HA8, 0, 4, &HC0, &HA8, 0, 5}
                Array.ConstrainedCopy(temp, 0, data, idx, temp.Length)
                idx += 3 * 8

                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                ' The port's two lowest bytes go to offsets 56 and 57, then idx += 8 pads the
                ' record to 64 bytes (24 + 32 + 8).
                temp = BitConverter.GetBytes(DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port)
                Array.ConstrainedCopy(temp, 0, data, idx, 2)
                idx += 8
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                idx = 0
                ' Path and script share one 64-byte record of 32 bytes each. The group and table
                ' records below use the same two-by-32 layout.
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Path
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Script
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                idx = 0
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                idx = 0
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                strTmp = DirectCast(BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                fs.Write(data, 0, idx)

                Array.Clear(data, 0, data.Length)
                idx = 0
                Dim c As Integer = 0
                ' Each digital input gets one 64-byte record: name at 0-15, unit at 16-27, point
                ' at 28, type at 29 and control at 30. Byte 31 stays zero because of the step of
                ' two. Multiply takes 32-35, the on-message 36-47 and the off-message 48-63. Only
                ' the first byte of point, type and control is kept, which on a little-endian
                ' platform is the lowest byte.
                For c = 0 To __DI_NUM - 1
                    'Write DI_Info
                    strTmp = DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 16
                    strTmp = DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Unit
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 12
                    temp = BitConverter.GetBytes(DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Point)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 1
                    temp = BitConverter.GetBytes(DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Type)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 1
                    temp = BitConverter.GetBytes(DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Control)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 2
                    temp = BitConverter.GetBytes(DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Multiply)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    strTmp = DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Message_On
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 12
                    strTmp = DirectCast(bdDiInfos(c).DataSource, bcDigitalInfo).Message_Off
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 16
                    ' The buffer is cleared and idx reset inside the loop, so each record starts
                    ' at offset zero with zeroed padding.
                    fs.Write(data, 0, idx)
                    Array.Clear(data, 0, data.Length)
                    idx = 0
                Next

                ' Each analog record uses the same layout as a digital one for its first 32 bytes,
                ' then holds eight four-byte values from offset 32 to 63.
                For c = 0 To __AI_NUM - 1
                    'Write AI_Info
                    strTmp = DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 16
                    strTmp = DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Unit
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                    idx += 12
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Point)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 1
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Type)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 1
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Control)
                    Array.ConstrainedCopy(temp, 0, data, idx, 1)
                    idx += 2
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Maximum_Input)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Minimum_Input)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Maximum_Output)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Minimum_Output)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Resister_Terminator)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Span_Compensate)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Zero_Compensate)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAnalogs(c).DataSource, bcAnalogInfo).Bias_Compensate)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    ' This write uses the buffer length instead of idx; both are 64 here, since 32
                    ' + 8 * 4 = 64.
                    fs.Write(data, 0, data.Length)
                    Array.Clear(data, 0, data.Length)
                    idx = 0
                Next

                ' Each analog input gets a 32-byte calibration record of eight four-byte values,
                ' the four zero values first and then the four span values.
                For c = 0 To __AI_NUM - 1
                    'Write Calibrate_Info
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Zero_0_100_mV)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Zero_0_500_mV)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Zero_0_1_Volt)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Zero_0_2_Volt)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Span_0_100_mV)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Span_0_500_mV)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Span_0_1_Volt)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdAiCals(c).DataSource, bcCalibrateInfo).Span_0_2_Volt)
                    Array.ConstrainedCopy(temp, 0, data, idx, 4)
                    idx += 4
                    fs.Write(data, 0, idx)
                    Array.Clear(data, 0, data.Length)
                    idx = 0
                Next


                'Write Rd_ITV
                For c = 0 To 5
                    ' Six recording windows of 8 bytes each fill offsets 0 to 47. Each holds start
                    ' minute, start hour, stop minute and stop hour as single bytes, then a
                    ' two-byte interval and a two-byte average.
                    data(idx + 0) = DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Start_Minute
                    data(idx + 1) = DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Start_Hour
                    data(idx + 2) = DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Stop_Minute
                    data(idx + 3) = DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Stop_Hour
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Interval)
                    Array.ConstrainedCopy(temp, 0, data, idx, 2)
                    idx += 2
                    temp = BitConverter.GetBytes(DirectCast(bdRecItvs(c).DataSource, bcRecordITV).Average)
                    Array.ConstrainedCopy(temp, 0, data, idx, 2)
                    idx += 2
                Next
                ' The control block starts at offset 48 with three single-byte settings and a zero
                ' byte, then a four-byte value at 52. The idx += 12 step takes the record to 48 +
                ' 4 + 12 = 64 bytes.
                data(idx + 0) = DirectCast(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Mode
                data(idx + 1) = DirectCast(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Day_Week
                data(idx + 2) = DirectCast(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Total
                data(idx + 3) = 0
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Hour_Day)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 12
                fs.Write(data, 0, idx)
                Array.Clear(data, 0, data.Length)
                idx = 0

                'Write Up_ITV
                For c = 0 To 5
                    ' Uses the same 8-byte slot layout as the recording block, but every pass
                    ' reads the one upload binding source, so all six slots hold the same values.
                    data(idx + 0) = DirectCast(BscUploadITV.DataSource, bcUploadITV).Start_Minute
                    data(idx + 1) = DirectCast(BscUploadITV.DataSource, bcUploadITV).Start_Hour
                    data(idx + 2) = DirectCast(BscUploadITV.DataSource, bcUploadITV).Stop_Minute
                    data(idx + 3) = DirectCast(BscUploadITV.DataSource, bcUploadITV).Stop_Hour
                    idx += 4
                    temp = BitConverter.GetBytes(DirectCast(BscUploadITV.DataSource, bcUploadITV).Interval)
                    Array.ConstrainedCopy(temp, 0, data, idx, 2)
                    idx += 2
                    temp = BitConverter.GetBytes(DirectCast(BscUploadITV.DataSource, bcUploadITV).Average)
                    Array.ConstrainedCopy(temp, 0, data, idx, 2)
                    idx += 2
                Next
                ' The upload control block starts at offset 48 with the same shape, giving another
                ' 64-byte record.
                data(idx + 0) = DirectCast(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Mode
                data(idx + 1) = DirectCast(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Day_Week
                data(idx + 2) = DirectCast(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Total
                data(idx + 3) = 0
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Hour_Day)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 12
                fs.Write(data, 0, idx)
                Array.Clear(data, 0, data.Length)
                idx = 0
                'WriteAi_Cal
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_1)
                ' Last record: eight four-byte calibration values at offsets 0 to 31, then a
                ' 32-byte server name, 64 bytes in all.
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_2)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_3)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Span1_1)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Span1_2)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Span1_3)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                temp = BitConverter.GetBytes(DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).Span1_4)
                Array.ConstrainedCopy(temp, 0, data, idx, 4)
                idx += 4
                strTmp = DirectCast(BscAiCalInfo.DataSource, bcAICalInfo).NTP_Server
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, idx)
                idx += 32
                fs.Write(data, 0, idx)
                Array.Clear(data, 0, data.Length)
                idx = 0

                ' Closing here flushes the file before the completion message; on the error path
                ' the Catch closes it instead.
                fs.Close()

                MessageBox.Show("Export config file complete", "Utility")
            End If


        Catch ex As Exception
            ' fs is still Nothing when the failure came before File.Open returned, and the check
            ' skips closing in that case.
            If IsNothing(fs) = False Then fs.Close()
            MessageBox.Show("Error: " & ex.Message, "Utility")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

End Class
