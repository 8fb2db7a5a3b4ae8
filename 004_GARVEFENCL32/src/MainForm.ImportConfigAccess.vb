' Moves a module's configuration between the form's bound data objects and either a fixed-layout
' binary .cfg file or the live module over a command channel. Import_Config_File reads the file as
' a sequence of fixed-size blocks, 64 bytes for most and 32 for calibration, other-address and tag
' records. It decodes each field at a fixed offset into the objects behind the form's binding
' sources, then calls mHwConfig and GetFromNonBindingData in that order. The access and
' serial-number handlers send ASCII commands made of "#FF", a code and a carriage return, and
' choose what to show from a text marker in the module's reply. numChannel_ValueChanged copies one
' analog channel's stored values into text boxes that all channels share.
Imports MELVANEX1
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports GARVEFEN.RTU

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a .cfg file and decodes it block by block in a single forward pass. The order of
    ''' the reads is the file layout, so moving or skipping any block shifts every later field.
    ''' Cancelling the dialog touches no data. The length floor below is the only size check before
    ''' reading.
    ''' </summary>
    Private Sub Import_Config_File()
        ' The wait cursor is restored in Finally on every path: cancel, success or error.
        Me.Cursor = Cursors.WaitCursor
        Dim spConfig As FileStream = Nothing
        Dim xBuffer As Byte()
        Dim xStr As String
        Dim i, xIndex As Integer
        Try
            opnRec.Filter = "Config Files ( *.cfg )|*.cfg"
            If opnRec.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' One 64-byte buffer is reused for every block. The 32-byte reads overwrite only
                ' its first half, and those blocks decode nothing past byte 31.
                ReDim xBuffer(64 - 1)
                spConfig = File.Open(opnRec.FileName, FileMode.Open, FileAccess.Read)
                ' The passes below read 736 bytes of fixed blocks, plus 64 per __DI_NUM and 96 per
                ' __AI_NUM. This floor guarantees a full read only while those add up to 1248, so
                ' changing either count means changing this value. The throw lands in the Catch,
                ' which closes the file and shows the message.
                If spConfig.Length < 1248 Then
                    Throw New EndOfStreamException("Config file is incomplete")
                End If

                'buffer data
                'read all module info in system data
                spConfig.Read(xBuffer, 0, 64)

                ' System block layout: model name at 0–11, firmware at 12–19, hardware at 20–25,
                ' serial at 26–33 and module name at 42–53. Bytes 34–41 and 54–63 are passed over
                ' by the larger index steps.
                Dim ivs As bcSystemInfo = BscSystemInfo.DataSource
                'Model Name
                xIndex = 0
                ' Fixed-width fields are decoded whole, padding bytes included; the round trip
                ' through the registers at the end trims them as a read from the module does.
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                ivs.Model_Name = xStr
                xIndex += 12
                'FW version
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 8)
                ivs.FW_Version = xStr
                xIndex += 8
                'HW version
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 6)
                ivs.HW_Version = xStr
                xIndex += 6
                'Serial Number
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 8)
                ivs.Serial_Number = xStr
                ' The step of 16 rather than 8 passes over 8 bytes after the serial number, so the
                ' module name starts at 42 (26 + 16).
                xIndex += 16
                'Module Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                ivs.Module_Name = xStr
                ' 42 + 22 = 64, the end of the block; the index is reset for each new block
                ' anyway.
                xIndex += 22

                'read 1_64 bytes of network data
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                ' First network block: access point name at 0–31, user name at 32–47 and password
                ' at 48–63, which fills all 64 bytes.
                Dim inw As bcNetworkInfo = BscNetworkInfo.DataSource
                'Access Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Access_Point_Name = xStr
                xIndex += 32
                'User Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                inw.User_Name = xStr
                xIndex += 16
                'Password
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                inw.Password = xStr
                xIndex += 16

                'read 65_128 bytes of network data
                spConfig.Read(xBuffer, 0, 64)
                ' The second network block starts decoding at byte 24; bytes 0–23 feed no field
                ' here.
                xIndex = 24
                'Remote Host
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Remote_Host = xStr
                xIndex += 32
                'Remote Port
                inw.Remote_Port = BitConverter.ToUInt16(xBuffer, xIndex)
                xIndex += 10

                'read 129_192 bytes of network data
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                'Path
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Path = xStr
                xIndex += 32
                'Script
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Script = xStr
                xIndex += 32

                'read 193_256 bytes of network data
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                'Group Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Group_Name = xStr
                xIndex += 32
                'Group Key
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                inw.Group_Key = xStr
                ' The group key takes 16 bytes at 32–47. The step of 32 reaches 64, so bytes 48–63
                ' are padding.
                xIndex += 32

                'read 256_384 bytes of network data
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                'Table Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Table_Name = xStr
                xIndex += 32
                'Device Name
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                inw.Device_Name = xStr
                xIndex += 32

                ' One 64-byte block per digital input, with loop index i matching bdDiInfos(i).
                ' Layout: name at 0–15, unit at 16–27, point, type and control as single bytes at
                ' 28–30, byte 31 spare, multiplier Single at 32–35, ON message at 36–47, OFF
                ' message at 48–59, and 60–63 padding.
                For i = 0 To __DI_NUM - 1
                    'read 384_512 bytes of network data
                    spConfig.Read(xBuffer, 0, 64)
                    xIndex = 0
                    'Name
                    Dim idinf As bcDigitalInfo = bdDiInfos(i).DataSource
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                    idinf.Name = xStr
                    xIndex += 16
                    'Unit
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                    idinf.Unit = xStr
                    xIndex += 12
                    'Point
                    idinf.Point = xBuffer(28)
                    idinf.Type = xBuffer(29)
                    idinf.Control = xBuffer(30)
                    ' 28 + 4 = 32 passes over the three flag bytes and one spare byte, so the
                    ' Single starts at its own 4-byte slot.
                    xIndex = xIndex + 4
                    idinf.Multiply = BitConverter.ToSingle(xBuffer, xIndex)
                    'Message_ON
                    xIndex += 4
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                    idinf.Message_On = xStr
                    xIndex += 12
                    'Message_OFF
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                    idinf.Message_Off = xStr
                    xIndex += 16
                Next

                ' Analog info block: the same header as the digital block through byte 31, then
                ' eight Singles at 32, 36, and so on up to 60, in the order assigned below, ending
                ' exactly at 64.
                For i = 0 To __AI_NUM - 1
                    'read 512_640 bytes of AINFO data
                    spConfig.Read(xBuffer, 0, 64)
                    xIndex = 0
                    Dim iaif As bcAnalogInfo = bdAnalogs(i).DataSource
                    'Name
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                    iaif.Name = xStr
                    xIndex += 16
                    'Unit
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 12)
                    iaif.Unit = xStr
                    xIndex += 12
                    iaif.Point = xBuffer(28)
                    iaif.Type = xBuffer(29)
                    iaif.Control = xBuffer(30)
                    xIndex = xIndex + 4
                    iaif.Maximum_Input = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    iaif.Minimum_Input = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    iaif.Maximum_Output = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    iaif.Minimum_Output = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex += 4
                    iaif.Resister_Terminator = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex += 4
                    iaif.Span_Compensate = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex += 4
                    iaif.Zero_Compensate = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex += 4
                    iaif.Bias_Compensate = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex += 4
                Next

                ' This pass starts only after every analog info block, so the file holds all
                ' channels' info before any of this data. Each 32-byte block holds the four zero
                ' values (100 mV, 500 mV, 1 V, 2 V) at 0–15, then the four spans in the same order
                ' at 16–31.
                For i = 0 To __AI_NUM - 1
                    'read 512_640 bytes of AILINE data
                    spConfig.Read(xBuffer, 0, 32)
                    xIndex = 0
                    Dim ical As bcCalibrateInfo = bdAiCals(i).DataSource
                    ical.Zero_0_100_mV = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Zero_0_500_mV = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Zero_0_1_Volt = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Zero_0_2_Volt = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Span_0_100_mV = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Span_0_500_mV = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Span_0_1_Volt = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                    ical.Span_0_2_Volt = BitConverter.ToSingle(xBuffer, xIndex)
                    xIndex = xIndex + 4
                Next

                'read 640_708 bytes of data
                spConfig.Read(xBuffer, 0, 64)
                ' Record block: six 8-byte interval slots fill bytes 0–47, and the record control
                ' fields sit at 48–55.
                xIndex = 0
                'recite

                For i = 0 To 5
                    ' Slot i starts at byte 8*i. For example, slot 2 reads its minutes and hours
                    ' at 16–19, Interval at 20–21 and Average at 22–23, both as UInt16.
                    Dim itv As bcRecordITV = bdRecItvs(i).DataSource
                    itv.Start_Minute = xBuffer(xIndex + 0)
                    itv.Start_Hour = xBuffer(xIndex + 1)
                    itv.Stop_Minute = xBuffer(xIndex + 2)
                    itv.Stop_Hour = xBuffer(xIndex + 3)
                    itv.Interval = BitConverter.ToUInt16(xBuffer, xIndex + 4)
                    itv.Average = BitConverter.ToUInt16(xBuffer, xIndex + 6)
                    xIndex += 8
                Next

                Dim irr As bcRecordCtrl = BscRecordCtrl.DataSource
                ' After the loop xIndex is 48: mode at 48, day/week at 49, total at 50, byte 51
                ' spare, then the 4-byte Hour_Day at 52–55.
                irr.Record_Mode = xBuffer(xIndex + 0)
                irr.Record_Day_Week = xBuffer(xIndex + 1)
                irr.Record_Total = xBuffer(xIndex + 2)
                xIndex += 4
                irr.Record_Hour_Day = BitConverter.ToUInt32(xBuffer, xIndex)

                ' 52 + 12 = 64; this value is dropped when the next block resets the index.
                xIndex += 12
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                'upload
                Dim itv_up As bcUploadITV = BscUploadITV.DataSource
                itv_up.Start_Minute = xBuffer(xIndex + 0)
                itv_up.Start_Hour = xBuffer(xIndex + 1)
                itv_up.Stop_Minute = xBuffer(xIndex + 2)
                itv_up.Stop_Hour = xBuffer(xIndex + 3)
                itv_up.Interval = BitConverter.ToUInt16(xBuffer, xIndex + 4)
                itv_up.Average = BitConverter.ToUInt16(xBuffer, xIndex + 6)
                xIndex += 48
                Dim iup As bcUploadCtrl = BscUploadCtrl.DataSource
                iup.Upload_Mode = xBuffer(xIndex + 0)
                iup.Upload_Day_Week = xBuffer(xIndex + 1)
                iup.Upload_Total = xBuffer(xIndex + 2)
                xIndex += 4
                iup.Upload_Hour_Day = BitConverter.ToUInt32(xBuffer, xIndex)

                xIndex += 12
                spConfig.Read(xBuffer, 0, 64)
                xIndex = 0
                ' Zero values at 0–15 and spans at 16–31, with suffixes _1 to _4 matching the
                ' channel numbers numChannel_ValueChanged uses, then the NTP server name at 32–63.
                Dim iai As bcAICalInfo = BscAiCalInfo.DataSource
                iai.Zero1_1 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Zero1_2 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Zero1_3 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Zero1_4 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Span1_1 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Span1_2 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Span1_3 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                iai.Span1_4 = BitConverter.ToSingle(xBuffer, xIndex)
                xIndex += 4
                'NTP
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                iai.NTP_Server = xStr
                xIndex += 32

                'Other_Address
                spConfig.Read(xBuffer, 0, 32)
                xIndex = 0
                xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 32)
                xIndex += 32

                'buffer data of tags
                For i = 0 To 3
                    spConfig.Read(xBuffer, 0, 32)
                    xIndex = 0
                    Dim itg As bcTagInfo = bdTagInfo(i).DataSource
                    itg.value = BitConverter.ToUInt32(xBuffer, xIndex)
                    xIndex += 4
                    xStr = System.Text.ASCIIEncoding.ASCII.GetString(xBuffer, xIndex, 16)
                    itg.name = xStr
                    xIndex += 16
                    itg.ctrl = xBuffer(xIndex)
                    xIndex += 1
                    itg.data_type = xBuffer(xIndex)
                    xIndex += 1
                    xIndex += 10
                Next

                ' The file is released before the updates run. The three calls happen only once
                ' every block has been decoded, with register data first, then object data, then
                ' the non-binding data.
                spConfig.Close()
                mHwConfig.UpdateRegData()
                mHwConfig.UpdateObjectData()
                GetFromNonBindingData()
                MessageBox.Show("Import config file complete", "Utility")
            End If
        Catch ex As Exception
            ' spConfig is still Nothing if File.Open itself failed, for example on a missing or
            ' locked file; this test keeps Close from throwing inside the handler.
            If Not IsNothing(spConfig) Then
                spConfig.Close()
            End If
            ' Every failure, the length check included, ends as a message box rather than an
            ' exception, so the caller carries on regardless.
            MessageBox.Show("Error: " & ex.Message, "Utility")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsBtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnExport.Click
        Export_Config_File()
    End Sub

    Private Sub tsBtnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnImport.Click
        ' The redraw below runs after every import attempt, including a cancelled dialog or a
        ' failed read, because Import_Config_File reports no outcome.
        Import_Config_File()
        ' A fresh bitmap sized to picBoxRec is passed first to drawTableRec and then to
        ' brushItvRec.
        Dim xBitmap As New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
        drawTableRec(xBitmap)
        brushItvRec(xBitmap)
    End Sub

#Region "SYSTEM and CALIBRATE"
    ''' <summary>
    ''' Sends a request to change the module's calibration access, then sets the button and
    ''' calibration group from the state the module reports back, not from the state that was
    ''' requested.
    ''' </summary>
    Private Sub btnAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccess.Click
        ' Both checks show the same message; the Nothing test must come first, or reading
        ' Connected would throw.
        If IsNothing(mHwConfig.CurrentChannel) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        Dim xBuffer As Byte()
        Dim xToSend As Byte()
        Dim xToReceive As Byte()
        Dim xAscii As String
        'check access
        If btnAccess.Text = "Access" Then
            xBuffer = BitConverter.GetBytes(&H1)
        Else
            xBuffer = BitConverter.GetBytes(&H0)
        End If

        xAscii = ConvByteToAscii(xBuffer)

        xBuffer = System.Text.Encoding.ASCII.GetBytes("#FFSTCL" & xAscii & vbCr)
        ' The receive buffer is cleared before each send so that GetByteData returns the reply to
        ' this command rather than leftover bytes.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(xBuffer) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        ' The reply to the set command is read and decoded, but the result shown depends only on
        ' the query that follows.
        xToReceive = mHwConfig.CurrentChannel.GetByteData()
        xAscii = System.Text.Encoding.ASCII.GetString(xToReceive)

        xToSend = System.Text.Encoding.ASCII.GetBytes("#FFGTCL" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(xToSend) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        xToReceive = mHwConfig.CurrentChannel.GetByteData()
        xAscii = System.Text.Encoding.ASCII.GetString(xToReceive)

        ' "GTCL>00" means access is closed and "GTCL>01" means it is open. Any other reply leaves
        ' the button text and the group's enabled state as they were.
        If xAscii.Contains("GTCL>00") Then
            btnAccess.Text = "Access"
            grpCal.Enabled = False
        ElseIf xAscii.Contains("GTCL>01") Then
            btnAccess.Text = "Release"
            grpCal.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes an 8-character serial number, then sends a second command. Success is reported only
    ''' when that second reply contains "SVCR&gt;OK"; any other reply ends without a message.
    ''' </summary>
    Private Sub btnWrSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrSerial.Click
        If IsNothing(mHwConfig.CurrentChannel) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        ' check
        If Me.txtWrSerial.Text.Length <> 8 Then
            MessageBox.Show("Please complete 8 digits", "Utility")
            Exit Sub
        End If
        ' Answering No leaves the module untouched, because nothing has been sent yet.
        If MessageBox.Show("Do you want to write serial number?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim xBuffer As Byte()
        Dim xToReceive As Byte()
        Dim xStr As String
        xStr = txtWrSerial.Text

        ' For example, serial 12345678 becomes "#FFWSER12345678" followed by a carriage return.
        xBuffer = System.Text.Encoding.ASCII.GetBytes("#FFWSER" & xStr & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(xBuffer) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        xToReceive = mHwConfig.CurrentChannel.GetByteData()
        xStr = System.Text.Encoding.ASCII.GetString(xToReceive)

        ' The second command is sent only after the reply to the serial write has been read, so
        ' the two replies do not mix.
        xBuffer = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(xBuffer) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        xToReceive = mHwConfig.CurrentChannel.GetByteData()
        xStr = System.Text.Encoding.ASCII.GetString(xToReceive)

        If xStr.Contains("SVCR>OK") Then
            MessageBox.Show("Write serial number completely, Please disconnect USB, and then reset module", "Utility")
        End If

    End Sub

    ''' <summary>
    ''' Shows one analog channel in the shared boxes. Channel n takes its input type from
    ''' BscAnalogInfo n, its range zero and span values from BscCalibrateInfo n, and its pressure
    ''' zero and span from Zero1_n and Span1_n of BscAiCalInfo. Values outside 1–4 change nothing.
    ''' </summary>
    Private Sub numChannel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numChannel.ValueChanged
        ' Only channel 1's source is tested. While it is unassigned the handler does nothing, so
        ' the casts below never meet Nothing for channel 1.
        If BscCalibrateInfo1.DataSource Is Nothing Then Exit Sub

        If Me.numChannel.Value = 1 Then
            setComboAiType(CType(Me.BscAnalogInfo1.DataSource, bcAnalogInfo).Type)
            Me.grpAiType.Enabled = True
            ' Single.ToString uses the current culture, so the decimal separator follows the
            ' machine's regional settings.
            Me.txtZero100mV.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
            Me.txtZero500mV.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
            Me.txtZero1V.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
            Me.txtZero2V.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString
            Me.txtSpan100mV.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
            Me.txtSpan500mV.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
            Me.txtSpan1V.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
            Me.txtSpan2V.Text = CType(Me.BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString
            Me.txtZeroPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Zero1_1.ToString
            Me.txtSpanPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Span1_1.ToString
        ElseIf Me.numChannel.Value = 2 Then
            setComboAiType(CType(Me.BscAnalogInfo2.DataSource, bcAnalogInfo).Type)
            Me.grpAiType.Enabled = True
            Me.txtZero100mV.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
            Me.txtZero500mV.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
            Me.txtZero1V.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
            Me.txtZero2V.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString
            Me.txtSpan100mV.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
            Me.txtSpan500mV.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
            Me.txtSpan1V.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
            Me.txtSpan2V.Text = CType(Me.BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString
            Me.txtZeroPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Zero1_2.ToString
            Me.txtSpanPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Span1_2.ToString
        ElseIf Me.numChannel.Value = 3 Then
            setComboAiType(CType(Me.BscAnalogInfo3.DataSource, bcAnalogInfo).Type)
            Me.grpAiType.Enabled = True
            Me.txtZero100mV.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
            Me.txtZero500mV.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
            Me.txtZero1V.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
            Me.txtZero2V.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString
            Me.txtSpan100mV.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
            Me.txtSpan500mV.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
            Me.txtSpan1V.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
            Me.txtSpan2V.Text = CType(Me.BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString
            Me.txtZeroPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Zero1_3.ToString
            Me.txtSpanPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Span1_3.ToString
        ElseIf Me.numChannel.Value = 4 Then
            setComboAiType(CType(Me.BscAnalogInfo4.DataSource, bcAnalogInfo).Type)
            Me.grpAiType.Enabled = True
            Me.txtZero100mV.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString
            Me.txtZero500mV.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString
            Me.txtZero1V.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString
            Me.txtZero2V.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString
            Me.txtSpan100mV.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString
            Me.txtSpan500mV.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString
            Me.txtSpan1V.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString
            Me.txtSpan2V.Text = CType(Me.BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString
            Me.txtZeroPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4.ToString
            Me.txtSpanPresur.Text = CType(Me.BscAiCalInfo.DataSource, bcAICalInfo).Span1_4.ToString
        End If
    End Sub
#End Region

End Class
