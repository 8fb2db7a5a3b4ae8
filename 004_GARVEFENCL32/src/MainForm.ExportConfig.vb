' Writes the form's current device configuration to a user-chosen .cfg file as a fixed-layout
' binary image. Values are read from the form's binding sources: system info, network settings,
' digital and analog channels, calibration, record and upload schedules, and tags. Each group is
' packed at fixed offsets into one reused 64-byte buffer, which is written to the file after each
' record and cleared before the next. Strings are stored as ASCII, left-aligned in zero-padded
' slots, and numbers as BitConverter bytes cut to the slot width. The record order and slot widths
' together fix every offset in the file, so changing any one of them moves all the data that
' follows it.
Imports System.IO
Imports MELVANEX1.Definitions
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Ket xuat FILE CONFIG:
    Private Sub Export_Config_File()
        ' The wait cursor is set before the Try, so the Finally restores it on every exit path,
        ' including a cancelled dialog and a failed export.
        Me.Cursor = Cursors.WaitCursor
        ' Declared outside the Try so the Catch can close a stream opened before the failure. It
        ' stays Nothing if the dialog is cancelled or if File.Open itself throws.
        Dim fileExport As FileStream = Nothing
        Try
            svRec.Filter = "Config Files ( *.cfg )|*.cfg"
            ' Cancelling the save dialog skips all writing, so no file is created or truncated.
            If (svRec.ShowDialog = Windows.Forms.DialogResult.OK) Then

                ' New Byte(63) gives 64 elements, because VB takes the upper bound. Every record
                ' is assembled in this one buffer, so no record may pass offset 63, or the copy
                ' into it throws.
                Dim byteWrite() As Byte = New Byte(63) {}
                Dim byteWrite2() As Byte

                ' FileMode.Create truncates an existing file. If a later step throws, the file is
                ' left holding only the records written before the failure.
                fileExport = File.Open(svRec.FileName, FileMode.Create)

                'set data grid view to data
                Call SetToNonBindingData()


                'write to byte
                Array.Clear(byteWrite, 0, byteWrite.Length)


                'write model, version, serial
                Dim index As Integer = 0

                'model
                Dim Name As String = CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name
                ' ASCII.GetBytes writes the string at index with no terminator. The rest of the
                ' slot stays zero from Array.Clear, which gives the zero padding, and non-ASCII
                ' characters become '?'. A string longer than its slot runs into the following
                ' slot. One that reaches past byte 63 throws ArgumentException, and a Nothing
                ' value throws on .Length; the Catch reports both.
                System.Text.Encoding.ASCII.GetBytes(Name, 0, Name.Length, byteWrite, index)
                ' Header record slot widths: 12 model, 8 firmware, 6 hardware, 8 serial, 6 fixed
                ' bytes, 2 compile number and 22 model text, for a total of 64.
                index += 12

                'version
                Dim VER As String = CType(BscSystemInfo.DataSource, bcSystemInfo).FW_Version
                System.Text.Encoding.ASCII.GetBytes(VER, 0, VER.Length, byteWrite, index)
                index += 8

                'HW
                Dim HW As String = CType(BscSystemInfo.DataSource, bcSystemInfo).HW_Version
                System.Text.Encoding.ASCII.GetBytes(HW, 0, HW.Length, byteWrite, index)
                index += 6

                'serial
                Dim SER As String = CType(BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
                System.Text.Encoding.ASCII.GetBytes(SER, 0, SER.Length, byteWrite, index)
                index += 8

                'version
                'NOTE: must modify this version number according to key layout
                Dim data1() As Byte = {&H0, &H50, &HC2, &H3D, &H41, &H1}
                ' ConstrainedCopy copies all six bytes or none at all, and throws if the
                ' destination range falls outside the buffer.
                Array.ConstrainedCopy(data1, 0, byteWrite, index, 6)
                index += 6

                'Compile version  NOTE: must modify this number according to key layout
                Dim data2() As Byte = BitConverter.GetBytes(1511)
                ' On a little-endian machine, GetBytes(1511) returns E7 05 00 00, because 1511 is
                ' &H05E7. Only the first two bytes, E7 05, are kept, at offsets 40 and 41.
                Array.ConstrainedCopy(data2, 0, byteWrite, index, 2)
                index += 2

                'ver:
                Dim modelText As String = SER
                ' The model-text slot gets "CL29" or "CL32" when the model name matches one
                ' exactly. For any other model, the serial number is written here a second time.
                If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                    modelText = "CL29"
                ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                    modelText = "CL32"
                End If
                System.Text.Encoding.ASCII.GetBytes(modelText, 0, modelText.Length, byteWrite, index)
                ' Adding 22 brings index to 64, so the Write below emits the whole header buffer.
                index += 22

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)

                'write to byte
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write network
                index = 0
                ' Network credentials record: a 32-byte access point name, a 16-byte user name and
                ' a 16-byte password, 64 bytes in all. The password is stored as plain ASCII, like
                ' every other string.
                Dim Access As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Access_Point_Name
                System.Text.Encoding.ASCII.GetBytes(Access, 0, Access.Length, byteWrite, index)
                index += 32

                Dim User As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).User_Name
                System.Text.Encoding.ASCII.GetBytes(User, 0, User.Length, byteWrite, index)
                index += 16

                Dim Pass As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Password
                System.Text.Encoding.ASCII.GetBytes(Pass, 0, Pass.Length, byteWrite, index)
                index += 16

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write default data here
                'write to byte
                index = 0

                'default data:
                Dim Data3() As Byte = {&HC0, &HA8, 0, 1, &HC0, &HA8, 0, 2, &HFF, &HFF, &HFF, 0, &HC0, &HA8, &H0, &H3, &HC0, &HA8, &H0, &H4, &HC0, &HA8, &H0, &H5}
                ' This fixed 24-byte block is copied verbatim into every exported file, ahead of
                ' the remote host. None of its bytes come from a form field.
                Array.ConstrainedCopy(Data3, 0, byteWrite, index, 24)
                index += 24

                Dim host As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
                System.Text.Encoding.ASCII.GetBytes(host, 0, host.Length, byteWrite, index)
                index += 32

                ' Only the first two bytes of Remote_Port's BitConverter output are kept, which
                ' are the low bytes on little-endian hardware. For example, 8080 (&H1F90) is
                ' stored as 90 1F. Index then advances by 8, leaving 6 zero bytes, so the record
                ' is 24 + 32 + 8 = 64 bytes.
                Dim port() As Byte = BitConverter.GetBytes(CType(BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port)
                Array.ConstrainedCopy(port, 0, byteWrite, index, 2)
                index += 8

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                ' Path and script, 32 bytes each, make up one 64-byte record.
                Dim path As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Path
                System.Text.Encoding.ASCII.GetBytes(path, 0, path.Length, byteWrite, index)
                index += 32

                Dim script As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Script
                System.Text.Encoding.ASCII.GetBytes(script, 0, script.Length, byteWrite, index)
                index += 32


                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                ' Group name and group key, 32 bytes each, make up one 64-byte record.
                Dim group As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
                System.Text.Encoding.ASCII.GetBytes(group, 0, group.Length, byteWrite, index)
                index += 32
                Dim groupkey As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
                System.Text.Encoding.ASCII.GetBytes(groupkey, 0, groupkey.Length, byteWrite, index)
                index += 32

                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                ' Table name and device name, 32 bytes each, make the last 64-byte record of the
                ' network section.
                Dim table As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
                System.Text.Encoding.ASCII.GetBytes(table, 0, table.Length, byteWrite, index)
                index += 32
                Dim device As String = CType(BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name
                System.Text.Encoding.ASCII.GetBytes(device, 0, device.Length, byteWrite, index)
                index += 32

                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                index = 0
                'write digital
                For i = 0 To __DI_NUM - 1

                    'write
                    Dim dname As String = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Name
                    ' One 64-byte record is written per digital input, in bdDiInfos order. Layout:
                    ' name 0–15, unit 16–27, point 28, range 29, control 30, a zero pad at 31,
                    ' multiply 32–35, on-message 36–47 and off-message 48–63.
                    System.Text.Encoding.ASCII.GetBytes(dname, 0, dname.Length, byteWrite, index)
                    index += 16

                    'unit
                    Dim unit As String = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Unit
                    System.Text.Encoding.ASCII.GetBytes(unit, 0, unit.Length, byteWrite, index)
                    index += 12

                    'point
                    byteWrite2 = BitConverter.GetBytes(CType(bdDiInfos(i).DataSource, bcDigitalInfo).Point)
                    ' Only the first BitConverter byte is kept, which is the low byte on
                    ' little-endian hardware. Higher bits are dropped; for example, 300 (&H12C) is
                    ' stored as &H2C.
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    index += 1

                    'RANGE
                    byteWrite2 = BitConverter.GetBytes(CType(bdDiInfos(i).DataSource, bcDigitalInfo).Type)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    index += 1

                    'control
                    byteWrite2 = BitConverter.GetBytes(CType(bdDiInfos(i).DataSource, bcDigitalInfo).Control)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    ' Index advances by 2 after a 1-byte copy, leaving one zero pad byte so that
                    ' Multiply starts at offset 32.
                    index += 2

                    'multiply
                    byteWrite2 = BitConverter.GetBytes(CType(bdDiInfos(i).DataSource, bcDigitalInfo).Multiply)
                    ' Four bytes are taken, which suits a 4-byte type such as Single or Integer.
                    ' An 8-byte value would keep only its first four bytes, and a 2-byte value
                    ' would make ConstrainedCopy throw.
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'onMessage
                    Dim onMessage As String = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_On
                    System.Text.Encoding.ASCII.GetBytes(onMessage, 0, onMessage.Length, byteWrite, index)
                    index += 12

                    'offMessage
                    Dim offMessage As String = CType(bdDiInfos(i).DataSource, bcDigitalInfo).Message_Off
                    System.Text.Encoding.ASCII.GetBytes(offMessage, 0, offMessage.Length, byteWrite, index)
                    ' The off-message ends the record at offset 64: 36 + 12 + 16.
                    index += 16

                    'write byte to file:
                    fileExport.Write(byteWrite, 0, index)
                    'reset
                    Array.Clear(byteWrite, 0, byteWrite.Length)
                    ' Each digital record starts over at offset 0 in a zeroed buffer, so leftover
                    ' bytes from the previous channel cannot leak into the next record.
                    index = 0

                Next

                index = 0
                'write analog
                For i = 0 To __AI_NUM - 1

                    'write
                    Dim aname As String = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Name
                    ' One analog record is written per channel, in bdAnalogs order. Bytes 0–31
                    ' match the digital layout: name, unit, point, range, and control with its pad
                    ' byte. From offset 32, eight 4-byte values follow: max input, min input, max
                    ' output, min output, terminator, span, zero and bias. Together they fill the
                    ' buffer to 64.
                    System.Text.Encoding.ASCII.GetBytes(aname, 0, aname.Length, byteWrite, index)
                    index += 16

                    'unit
                    Dim unit As String = CType(bdAnalogs(i).DataSource, bcAnalogInfo).Unit
                    System.Text.Encoding.ASCII.GetBytes(unit, 0, unit.Length, byteWrite, index)
                    index += 12

                    'point
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Point)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    index += 1

                    'RANGE
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Type)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    index += 1

                    'control
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Control)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 1)
                    ' The pad byte after control keeps the analog layout in step with the digital
                    ' one, so Maximum_Input begins at offset 32.
                    index += 2

                    'maxin
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Input)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'minin
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Input)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'maxout
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Maximum_Output)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'minout
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Minimum_Output)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'ter
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Resister_Terminator)
                    ' The terminator sits at offset 48, and span, zero and bias follow at 52, 56
                    ' and 60.
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'span
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Span_Compensate)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'zero
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Zero_Compensate)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'bias
                    byteWrite2 = BitConverter.GetBytes(CType(bdAnalogs(i).DataSource, bcAnalogInfo).Bias_Compensate)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                    index += 4

                    'write byte to file:
                    ' Unlike the other records, this writes the full 64-byte buffer rather than
                    ' index bytes. Each analog record is therefore 64 bytes on disk: its 60 bytes
                    ' of fields and 4 zero bytes.
                    fileExport.Write(byteWrite, 0, byteWrite.Length)
                    'reset
                    Array.Clear(byteWrite, 0, byteWrite.Length)

                    index = 0
                Next


                'write to byte
                Array.Clear(byteWrite, 0, byteWrite.Length)
                index = 0


                'AI 20 mA common values
                For i = 0 To __AI_NUM - 1
                    ' After all the analog records, one 32-byte calibration record is written per
                    ' channel from bdAiCals(i). It holds four zero values at offsets 0–15, then
                    ' four span values at 16–31, each 4 bytes.
                    Dim ai0_100mV() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Zero_0_100_mV)
                    Array.ConstrainedCopy(ai0_100mV, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai0_500mV() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Zero_0_500_mV)
                    Array.ConstrainedCopy(ai0_500mV, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai0_1V() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Zero_0_1_Volt)
                    Array.ConstrainedCopy(ai0_1V, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai0_2V() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Zero_0_2_Volt)
                    Array.ConstrainedCopy(ai0_2V, 0, byteWrite, index, 4)
                    index += 4


                    ' The span values are placed after all four zero values, not interleaved with
                    ' them, so the first span value sits at offset 16.
                    Dim ai1_100mV() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Span_0_100_mV)
                    Array.ConstrainedCopy(ai1_100mV, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai1_500mV() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Span_0_500_mV)
                    Array.ConstrainedCopy(ai1_500mV, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai1_1V() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Span_0_1_Volt)
                    Array.ConstrainedCopy(ai1_1V, 0, byteWrite, index, 4)
                    index += 4

                    Dim ai1_2V() As Byte = BitConverter.GetBytes(CType(bdAiCals(i).DataSource, bcCalibrateInfo).Span_0_2_Volt)
                    Array.ConstrainedCopy(ai1_2V, 0, byteWrite, index, 4)
                    index += 4


                    'write byte to file:
                    fileExport.Write(byteWrite, 0, index)
                    'reset
                    Array.Clear(byteWrite, 0, byteWrite.Length)
                    ' Each calibration record is written at its own length of 32 bytes, not the
                    ' full buffer, so consecutive channels follow each other with no gap.
                    index = 0

                Next


                'write to byte
                Array.Clear(byteWrite, 0, byteWrite.Length)
                index = 0

                'write record ITV SET
                For i = 0 To 5

                    ' Six 8-byte schedule entries are taken from bdRecItvs(0) through
                    ' bdRecItvs(5). Each holds start minute, start hour, stop minute and stop hour
                    ' as single bytes, then a 2-byte interval and a 2-byte average. Each
                    ' single-byte field must fit 0 to 255, or the conversion to Byte fails and the
                    ' Catch reports it.
                    byteWrite(index + 0) = CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Minute
                    byteWrite(index + 1) = CType(bdRecItvs(i).DataSource, bcRecordITV).Start_Hour

                    byteWrite(index + 2) = CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Minute
                    byteWrite(index + 3) = CType(bdRecItvs(i).DataSource, bcRecordITV).Stop_Hour
                    index += 4


                    byteWrite2 = BitConverter.GetBytes(CType(bdRecItvs(i).DataSource, bcRecordITV).Interval)
                    ' The two low-order bytes of Interval are kept; for example, 600 (&H258) is
                    ' stored as 58 02.
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 2)
                    index += 2

                    byteWrite2 = BitConverter.GetBytes(CType(bdRecItvs(i).DataSource, bcRecordITV).Average)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 2)
                    index += 2

                Next

                ' After the loop, index is 6 × 8 = 48, so the record-control bytes land at offsets
                ' 48 to 51.
                byteWrite(index + 0) = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Mode
                byteWrite(index + 1) = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Day_Week
                byteWrite(index + 2) = CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Total
                byteWrite(index + 3) = 0 'for padding is always zero
                index += 4

                ' Record_Hour_Day fills offsets 52 to 55. The extra 8 bytes stay zero, bringing
                ' index to 64 for the write.
                byteWrite2 = BitConverter.GetBytes(CType(BscRecordCtrl.DataSource, bcRecordCtrl).Record_Hour_Day)
                Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                index += 4 + 8

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                'write upload ITV SET
                For i = 0 To 5

                    ' The upload schedule uses the same 8-byte entry layout as the record
                    ' schedule. Every pass reads the one BscUploadITV source, so all six entries
                    ' hold the same values.
                    byteWrite(index + 0) = CType(BscUploadITV.DataSource, bcUploadITV).Start_Minute
                    byteWrite(index + 1) = CType(BscUploadITV.DataSource, bcUploadITV).Start_Hour

                    byteWrite(index + 2) = CType(BscUploadITV.DataSource, bcUploadITV).Stop_Minute
                    byteWrite(index + 3) = CType(BscUploadITV.DataSource, bcUploadITV).Stop_Hour
                    index += 4

                    byteWrite2 = BitConverter.GetBytes(CType(BscUploadITV.DataSource, bcUploadITV).Interval)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 2)
                    index += 2

                    byteWrite2 = BitConverter.GetBytes(CType(BscUploadITV.DataSource, bcUploadITV).Average)
                    Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 2)
                    index += 2

                Next

                ' Upload control follows the record-control layout: three single bytes, a zero
                ' pad, a 4-byte hour/day value at 52 to 55, and 8 zero bytes, ending at 64.
                byteWrite(index + 0) = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Mode
                byteWrite(index + 1) = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Day_Week
                byteWrite(index + 2) = CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Total
                byteWrite(index + 3) = 0 'for padding is always zero
                index += 4

                byteWrite2 = BitConverter.GetBytes(CType(BscUploadCtrl.DataSource, bcUploadCtrl).Upload_Hour_Day)
                Array.ConstrainedCopy(byteWrite2, 0, byteWrite, index, 4)
                index += 4 + 8

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                'write Ai calibration set
                Dim zero1_1 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_1)
                ' Global calibration record: four 4-byte zero values at 0–15, four 4-byte span
                ' values at 16–31, then the NTP server name at 32–63, 64 bytes in all.
                Array.ConstrainedCopy(zero1_1, 0, byteWrite, index, 4)
                index += 4

                Dim zero1_2 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_2)
                Array.ConstrainedCopy(zero1_2, 0, byteWrite, index, 4)
                index += 4

                Dim zero1_3 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_3)
                Array.ConstrainedCopy(zero1_3, 0, byteWrite, index, 4)
                index += 4

                Dim zero1_4 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4)
                Array.ConstrainedCopy(zero1_4, 0, byteWrite, index, 4)
                index += 4

                Dim span1_1 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_1)
                Array.ConstrainedCopy(span1_1, 0, byteWrite, index, 4)
                index += 4

                Dim span1_2 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_2)
                Array.ConstrainedCopy(span1_2, 0, byteWrite, index, 4)
                index += 4

                Dim span1_3 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_3)
                Array.ConstrainedCopy(span1_3, 0, byteWrite, index, 4)
                index += 4

                Dim span1_4 As Byte() = BitConverter.GetBytes(CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_4)
                Array.ConstrainedCopy(span1_4, 0, byteWrite, index, 4)
                index += 4

                Dim strNTP As String = CType(BscAiCalInfo.DataSource, bcAICalInfo).NTP_Server
                ' The NTP name fills the rest of the buffer, so a name longer than 32 characters
                ' passes offset 63 and throws.
                System.Text.Encoding.ASCII.GetBytes(strNTP, 0, strNTP.Length, byteWrite, index)
                index += 32

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                'write phone unused
                Dim phoneUnused As Byte() = New Byte(32) {}
                ' phoneUnused is newly allocated and all zero, so this emits a 32-byte block of
                ' zeros. The same array later supplies the zero padding in each tag record.
                Array.ConstrainedCopy(phoneUnused, 0, byteWrite, index, 32)
                index += 32

                'write byte to file:
                fileExport.Write(byteWrite, 0, index)
                'reset
                Array.Clear(byteWrite, 0, byteWrite.Length)

                'write to byte
                index = 0

                'write TAG
                For i = 0 To 3
                    'val
                    Dim val As Byte() = BitConverter.GetBytes(CType(bdTagInfo(i).DataSource, bcTagInfo).value)
                    ' Four 32-byte tag records come from bdTagInfo(0) through bdTagInfo(3). Each
                    ' holds a 4-byte value, a 16-byte name, a 1-byte ctrl, a 1-byte data type and
                    ' 10 zero bytes.
                    Array.ConstrainedCopy(val, 0, byteWrite, index, 4)
                    index += 4

                    'name
                    Dim tagName As String = CType(bdTagInfo(i).DataSource, bcTagInfo).name
                    System.Text.Encoding.ASCII.GetBytes(tagName, 0, tagName.Length, byteWrite, index)
                    index += 16

                    'ctrl
                    Dim ctrl As Byte() = BitConverter.GetBytes(CType(bdTagInfo(i).DataSource, bcTagInfo).ctrl)
                    ' Only the low byte is stored, as with the point and range fields of the
                    ' channel records.
                    Array.ConstrainedCopy(ctrl, 0, byteWrite, index, 1)
                    index += 1

                    'data type
                    Dim datatype As Byte() = BitConverter.GetBytes(CType(bdTagInfo(i).DataSource, bcTagInfo).data_type)
                    Array.ConstrainedCopy(datatype, 0, byteWrite, index, 1)
                    index += 1

                    'unsued
                    Array.ConstrainedCopy(phoneUnused, 0, byteWrite, index, 10)
                    index += 10

                    'write to file:
                    fileExport.Write(byteWrite, 0, index)
                    'reset
                    Array.Clear(byteWrite, 0, byteWrite.Length)
                    ' The reset before the next tag keeps each 32-byte tag record independent of
                    ' the previous one.
                    index = 0

                Next

                ' Close flushes the FileStream's buffered bytes to disk before the success message
                ' appears.
                fileExport.Close()
                MessageBox.Show("Export config file complete", "Utility")
            End If
        Catch ex As Exception
            ' The stream is closed only if File.Open succeeded. A failure before that point leaves
            ' fileExport as Nothing.
            If Not IsNothing(fileExport) Then
                fileExport.Close()
            End If
            ' Any exception is shown to the user and not rethrown, including a missing field
            ' value, an out-of-range byte or a slot overrun. Whatever part of the file was already
            ' written stays on disk.
            MessageBox.Show("Error: " & ex.Message, "Utility")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
