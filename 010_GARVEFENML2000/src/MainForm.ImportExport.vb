' Saves the form's device configuration to a fixed-layout binary .cfg file of 1088 bytes and loads
' it back, driven by two toolbar buttons. Export_Config_File takes values from the m* objects,
' some of them first refreshed from their data sources, packs each record into one reused 64-byte
' buffer and writes it. Import_Config_File reads the same records in the same order, decodes them
' at hard-coded offsets and assigns each updated object back to its data source. Strings are ASCII
' and zero-padded to a fixed slot width, and numbers use BitConverter's machine byte order. Any
' change to a slot in one method needs the same change in the other and in the 1088-byte length
' check.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Declare "

#End Region

    ''' <summary>
    ''' Writes, in order: six 64-byte blocks of system and network settings, two 64-byte digital
    ''' records, four 64-byte analog records, four 32-byte calibration records, then one 64-byte
    ''' block each for recording, upload, and analog calibration with the NTP server. That is 384 +
    ''' 128 + 256 + 128 + 192 = 1088 bytes, the minimum length Import_Config_File accepts.
    ''' </summary>
    Private Sub Export_Config_File()
        Dim Data() As Byte
        Dim ss As String
        Dim n As Integer
        ' The wait cursor is set before the Try so that the Finally block puts it back on every
        ' path, including Cancel and errors.
        Me.Cursor = Cursors.WaitCursor
        Dim fs As FileStream = Nothing

        ' mSystem is refreshed before the Try because the success message box and the error
        ' message box both use Model_Name as their caption.
        mSystem = DirectCast(BscSystemInfo.DataSource, bcSystemInfo)

        Try
            svRec.Filter = "Config Files ( *.cfg )|*.cfg"
            ' On Cancel nothing is created and the method only restores the cursor.
            If svRec.ShowDialog = DialogResult.OK Then

                ' 64 bytes is the largest record, so every block below fits in this one buffer.
                ReDim Data(63)
                ' FileMode.Create truncates an existing file of the same name before anything is
                ' written.
                fs = File.Open(svRec.FileName, FileMode.Create)

                ' Runs before any field is copied into the buffer, so whatever it changes in the
                ' m* objects ends up in the file.
                SetToNonBindingData()

                ' Clearing before each record keeps unused slot bytes and pad bytes at zero, so a
                ' string shorter than its slot ends in zero bytes. On import these come back as
                ' NUL characters.
                Array.Clear(Data, 0, Data.Length)
                Dim offset As Integer = 0

                ss = mSystem.Model_Name
                ' GetBytes writes ss.Length bytes, but offset advances by the fixed slot width, so
                ' every slot starts at a fixed position. A longer string spills into the next
                ' slot. One that would pass byte 63 makes GetBytes throw into the Catch. A Nothing
                ' value fails on ss.Length.
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                ' Block 1 layout: Model_Name 0–11, FW_Version 12–19, HW_Version 20–25,
                ' Serial_Number 26–33.
                offset += 12

                ss = mSystem.FW_Version
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 8

                ss = mSystem.HW_Version
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 6

                ss = mSystem.Serial_Number
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 8

                ' Six constant bytes go to 34–39, and the next value goes to 40–41. Import never
                ' reads these eight bytes; it jumps from 26 straight to 42.
                Array.ConstrainedCopy(New Byte() {&H0, &H50, &HC2, &H3D, &H41, &H1}, 0, Data, offset, 6)
                offset += 6

                ' GetBytes on an Integer yields four bytes, and only the first two are copied,
                ' which is the low-order half on a little-endian machine.
                Array.ConstrainedCopy(System.BitConverter.GetBytes(1511), 0, Data, offset, 2)
                offset += 2

                ss = "CLxx"
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                ' The constant fills 42–45, and the 22-byte advance brings offset to exactly 64.
                ' Import reads 42–53 into Module_Name, so after a round trip Module_Name becomes
                ' these four characters plus eight NULs, whatever it was before.
                offset += 22

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' Block 2: Access_Point_Name 0–31, User_Name 32–47, Password 48–63, exactly 64
                ' bytes.
                ss = mNetwork.Access_Point_Name
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                ss = mNetwork.User_Name
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 16

                ss = mNetwork.Password
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 16

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0
                ' Block 3 opens with 24 constant bytes at 0–23. Import starts this block at offset
                ' 24 and never reads them.
                Array.ConstrainedCopy(New Byte() {&HC0, &HA8, &H0, &H1, &HC0, _
                                                  &HA8, &H0, &H2, &HFF, &HFF, _
                                                  &HFF, &H0, &HC0, &HA8, &H0, _
                                                  &H3, &HC0, &HA8, &H0, &H4, _
                                                  &HC0, &HA8, &H0, &H5}, 0, Data, offset, 24)
                offset += 24

                ss = mNetwork.Remote_Host
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                ' The port takes the first two bytes (56–57), which Import decodes with ToUInt16.
                ' Advancing by 8 leaves 58–63 zero, and 24 + 32 + 8 = 64.
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mNetwork.Remote_Port), 0, Data, offset, 2)
                offset += 8

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' Block 4: Path 0–31, Script 32–63.
                ss = mNetwork.Path
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                ss = mNetwork.Script
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' Block 5: Group_Name 0–31, Group_Key 32–63. Import reads only the first 16 bytes
                ' of the key slot.
                ss = mNetwork.Group_Name
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                ss = mNetwork.Group_Key
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' Block 6: Table_Name 0–31, Device_Name 32–63.
                ss = mNetwork.Table_Name
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                ss = mNetwork.Device_Name
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' Two digital records of 64 bytes each. Every record is written, cleared and
                ' restarted at offset 0.
                For n = 0 To 1

                    ' Each digital object is taken fresh from its binding source before its fields
                    ' are packed.
                    mDigitalInfo(n) = DirectCast(bdDiInfos(n).DataSource, bcDigitalInfo)

                    ss = mDigitalInfo(n).Name
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 16

                    ss = mDigitalInfo(n).Unit
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 12

                    ' Point, Type, Control and Sum each keep only the first byte of the
                    ' BitConverter result (bytes 28–31). On a little-endian machine that is the
                    ' low-order byte, so larger values lose their upper bytes.
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mDigitalInfo(n).Point), 0, Data, offset, 1)
                    offset += 1
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mDigitalInfo(n).Type), 0, Data, offset, 1)
                    offset += 1
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mDigitalInfo(n).Control), 0, Data, offset, 1)
                    offset += 1
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mDigitalInfo(n).Sum), 0, Data, offset, 1)
                    offset += 1
                    ' Multiply fills 32–35, and Import decodes it with ToSingle.
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mDigitalInfo(n).Multiply), 0, Data, offset, 4)
                    offset += 4

                    ' Message_On fills 36–47.
                    ss = mDigitalInfo(n).Message_On
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 12

                    ' Message_Off has a 16-byte slot at 48–63, but Import reads back only its
                    ' first 12 bytes.
                    ss = mDigitalInfo(n).Message_Off
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 16

                    ' offset is 64 here: 16 + 12 + 4 + 4 + 12 + 16.
                    fs.Write(Data, 0, offset)

                    Array.Clear(Data, 0, Data.Length)
                    offset = 0

                Next

                ' Four analog records of 64 bytes. Unlike the digital and calibration loops,
                ' mAnalogInfo(n) is not re-read from a binding source here, so its current
                ' contents are written.
                For n = 0 To 3

                    ss = mAnalogInfo(n).Name
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 16

                    ss = mAnalogInfo(n).Unit
                    System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                    offset += 12

                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Point), 0, Data, offset, 1)
                    offset += 1
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Type), 0, Data, offset, 1)
                    offset += 1
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Control), 0, Data, offset, 1)
                    ' Point, Type and Control take bytes 28–30, and the extra advance skips pad
                    ' byte 31. That way the eight 4-byte values occupy 32–63 (28 + 1 + 1 + 2 =
                    ' 32).
                    offset += 2
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Maximum_Input), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Minimum_Input), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Maximum_Output), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Minimum_Output), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Resister_Terminator), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Span_Compensate), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Zero_Compensate), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mAnalogInfo(n).Bias_Compensate), 0, Data, offset, 4)
                    offset += 4

                    ' The record fills the buffer exactly, so writing Data.Length is the same as
                    ' writing offset.
                    fs.Write(Data, 0, Data.Length)

                    Array.Clear(Data, 0, Data.Length)
                    offset = 0

                Next

                ' Four calibration records, each holding eight 4-byte values, so each write is 32
                ' bytes rather than 64.
                For n = 0 To 3

                    mCalInfo(n) = DirectCast(bdAiCals(n).DataSource, bcCalibrateInfo)

                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Zero_0_100_mV), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Zero_0_500_mV), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Zero_0_1_Volt), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Zero_0_2_Volt), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Span_0_100_mV), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Span_0_500_mV), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Span_0_1_Volt), 0, Data, offset, 4)
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mCalInfo(n).Span_0_2_Volt), 0, Data, offset, 4)
                    offset += 4

                    ' offset is 32 here, and Import reads exactly 32 bytes per calibration record
                    ' to stay aligned.
                    fs.Write(Data, 0, offset)

                    Array.Clear(Data, 0, Data.Length)
                    offset = 0

                Next

                ' Six recording intervals of 8 bytes share one block without clearing in between.
                ' Entry n starts at n × 8; for example, entry 5 uses bytes 40–47.
                For n = 0 To 5

                    ' Four single-byte time fields come first, at +0 to +3.
                    Data(offset + 0) = mRecordITV(n).Start_Minute
                    Data(offset + 1) = mRecordITV(n).Start_Hour
                    Data(offset + 2) = mRecordITV(n).Stop_Minute
                    Data(offset + 3) = mRecordITV(n).Stop_Hour
                    offset += 4
                    ' Interval at +4 and Average at +6 keep the first two bytes of each
                    ' BitConverter result.
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordITV(n).Interval), 0, Data, offset, 2)
                    offset += 2
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordITV(n).Average), 0, Data, offset, 2)
                    offset += 2

                Next

                ' Recording control starts at 48: Record_Mode 48, Record_Day_Week 49, Record_Total
                ' 50, and a zero pad at 51.
                Data(offset + 0) = CType(mRecordCtrl.Record_Mode, Byte)
                Data(offset + 1) = mRecordCtrl.Record_Day_Week
                Data(offset + 2) = mRecordCtrl.Record_Total
                Data(offset + 3) = 0
                offset += 4
                ' Record_Hour_Day fills 52–55, Delay 56–57, Interval 58–59 and Average 60–61.
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordCtrl.Record_Hour_Day), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordCtrl.Delay), 0, Data, offset, 2)
                offset += 2
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordCtrl.Interval), 0, Data, offset, 2)
                offset += 2
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mRecordCtrl.Average), 0, Data, offset, 2)
                offset += 2
                ' Roll_Over sits at 62, and the advance by 2 leaves 63 as padding, ending at 64.
                Data(offset) = mRecordCtrl.Roll_Over
                offset += 2

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' The upload block keeps the recording block's six 8-byte slots, but the same
                ' single mUploadITV is written into all six. Import decodes only slot 0.
                For n = 0 To 5

                    Data(offset + 0) = mUploadITV.Start_Minute
                    Data(offset + 1) = mUploadITV.Start_Hour
                    Data(offset + 2) = mUploadITV.Stop_Minute
                    Data(offset + 3) = mUploadITV.Stop_Hour
                    offset += 4
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mUploadITV.Interval), 0, Data, offset, 2)
                    offset += 2
                    Array.ConstrainedCopy(System.BitConverter.GetBytes(mUploadITV.Average), 0, Data, offset, 2)
                    offset += 2

                Next

                ' Upload control occupies 48–55. The final advance of 12 leaves 56–63 zero so the
                ' block is still 64 bytes.
                Data(offset + 0) = CType(mUploadCtrl.Upload_Mode, Byte)
                Data(offset + 1) = mUploadCtrl.Upload_Day_Week
                Data(offset + 2) = mUploadCtrl.Upload_Total
                Data(offset + 3) = 0
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mUploadCtrl.Upload_Hour_Day), 0, Data, offset, 4)
                offset += 12

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' The analog calibration object is refreshed from its data source before packing.
                mAiCalInfo = DirectCast(BscAiCalInfo.DataSource, bcAICalInfo)

                ' Eight 4-byte values fill 0–31 in the order Zero1_1..Zero1_4 then
                ' Span1_1..Span1_4, and NTP_Server takes 32–63.
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Zero1_1), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Zero1_2), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Zero1_3), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Zero1_4), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Span1_1), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Span1_2), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Span1_3), 0, Data, offset, 4)
                offset += 4
                Array.ConstrainedCopy(System.BitConverter.GetBytes(mAiCalInfo.Span1_4), 0, Data, offset, 4)
                offset += 4

                ss = mAiCalInfo.NTP_Server
                System.Text.Encoding.ASCII.GetBytes(ss, 0, ss.Length, Data, offset)
                offset += 32

                fs.Write(Data, 0, offset)

                Array.Clear(Data, 0, Data.Length)
                offset = 0

                ' All 1088 bytes have been written when the stream is closed here.
                fs.Close()

                MessageBox.Show("Export config file complete", mSystem.Model_Name)
            End If

        Catch ex As Exception
            ' Closing here releases the handle after a failure. The file keeps whatever records
            ' were written before the exception.
            If Not IsNothing(fs) Then fs.Close()
            MessageBox.Show("Error: " & ex.Message, mSystem.Model_Name)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads the 1088-byte layout written by Export_Config_File, one record at a time into the same
    ''' 64-byte buffer. Each record is decoded at hard-coded offsets into the m* objects, and each
    ''' object is then assigned back to its data source. Bytes past 1088 are never read.
    ''' </summary>
    Private Sub Import_Config_File()
        Dim Data() As Byte
        Dim ss As String
        Dim n As Integer

        Me.Cursor = Cursors.WaitCursor
        Dim fs As FileStream = Nothing

        mSystem = DirectCast(BscSystemInfo.DataSource, bcSystemInfo)

        Try
            opnRec.Filter = "Config Files ( *.cfg )|*.cfg"
            If opnRec.ShowDialog = DialogResult.OK Then

                ReDim Data(63)
                fs = File.Open(opnRec.FileName, FileMode.Open, FileAccess.Read)
                ' 1088 is the total that Export_Config_File writes. Because this check comes
                ' before any decoding, a short file is rejected before any object is touched, and
                ' the Catch closes the stream.
                If fs.Length < 1088 Then
                    Throw New EndOfStreamException("Config file is shorter than expected")
                End If
                ' The length check above is what ensures each Read has bytes to fill.
                fs.Read(Data, 0, 64)

                Dim offset As Integer = 0

                ' GetString over a fixed width keeps trailing zero bytes as NUL characters in the
                ' resulting string. Bytes above 0x7F decode as '?'.
                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                mSystem.Model_Name = ss
                offset += 12

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 8)
                mSystem.FW_Version = ss
                offset += 8

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 6)
                mSystem.HW_Version = ss
                offset += 6

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 8)
                mSystem.Serial_Number = ss
                ' Advancing by 16 skips the 8-byte serial plus the eight constant bytes at 34–41,
                ' so the next read starts at 42.
                offset += 16

                ' Bytes 42–53 hold the constant string that Export_Config_File writes, not the
                ' form's own Module_Name.
                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                mSystem.Module_Name = ss
                offset += 22

                ' The object is assigned back to its data source only after all its fields are
                ' set.
                BscSystemInfo.DataSource = mSystem

                fs.Read(Data, 0, 64)
                offset = 0

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Access_Point_Name = ss
                offset += 32

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 16)
                mNetwork.User_Name = ss
                offset += 16

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 16)
                mNetwork.Password = ss
                offset += 16

                fs.Read(Data, 0, 64)
                ' Starting at 24 skips the constant bytes, so Remote_Host comes from 24–55 and the
                ' port from 56–57.
                offset = 24

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Remote_Host = ss
                offset += 32
                mNetwork.Remote_Port = System.BitConverter.ToUInt16(Data, offset)
                ' offset is not used again after this advance.
                offset += 10

                fs.Read(Data, 0, 64)
                offset = 0

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Path = ss
                offset += 32

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Script = ss
                offset += 32

                fs.Read(Data, 0, 64)
                offset = 0

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Group_Name = ss
                offset += 32

                ' Only bytes 32–47 of the 32-byte key slot are read.
                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 16)
                mNetwork.Group_Key = ss
                offset += 32

                fs.Read(Data, 0, 64)
                offset = 0

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Table_Name = ss
                offset += 32

                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mNetwork.Device_Name = ss
                offset += 32

                ' mNetwork is not re-read from BscNetworkInfo first; the decoded fields are
                ' written onto the existing object.
                BscNetworkInfo.DataSource = mNetwork

                ' Each digital record gets its own 64-byte read, which matches the two writes in
                ' Export_Config_File.
                For n = 0 To 1

                    fs.Read(Data, 0, 64)
                    offset = 0

                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 16)
                    mDigitalInfo(n).Name = ss
                    offset += 16

                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                    mDigitalInfo(n).Unit = ss
                    offset += 12

                    ' Bytes 28–31 are taken directly as the four single-byte fields.
                    mDigitalInfo(n).Point = Data(offset)
                    mDigitalInfo(n).Type = Data(offset + 1)
                    mDigitalInfo(n).Control = Data(offset + 2)
                    mDigitalInfo(n).Sum = Data(offset + 3)
                    offset += 4

                    ' Multiply is decoded from 32–35.
                    mDigitalInfo(n).Multiply = System.BitConverter.ToSingle(Data, offset)
                    offset += 4

                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                    mDigitalInfo(n).Message_On = ss
                    offset += 12

                    ' Message_Off comes from 48–59, and bytes 60–63 of its slot are ignored.
                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                    mDigitalInfo(n).Message_Off = ss
                    offset += 16

                    bdDiInfos(n).DataSource = mDigitalInfo(n)

                Next

                For n = 0 To 3

                    fs.Read(Data, 0, 64)
                    offset = 0

                    ' The analog object is taken from its binding source before being overwritten.
                    ' The export loop does not do this.
                    mAnalogInfo(n) = DirectCast(bdAnalogs(n).DataSource, bcAnalogInfo)
                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 16)
                    mAnalogInfo(n).Name = ss
                    offset += 16

                    ss = System.Text.Encoding.ASCII.GetString(Data, offset, 12)
                    mAnalogInfo(n).Unit = ss
                    offset += 12

                    ' Fixed offsets 28–30 line up with offset here; byte 31 is the pad byte.
                    mAnalogInfo(n).Point = Data(28)
                    mAnalogInfo(n).Type = Data(29)
                    mAnalogInfo(n).Control = Data(30)

                    ' Advancing by 4 moves offset from 28 to 32, skipping the three single-byte
                    ' fields and the pad. Each later value is read after its own advance, so
                    ' Bias_Compensate comes from 60–63.
                    offset += 4
                    mAnalogInfo(n).Maximum_Input = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Minimum_Input = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Maximum_Output = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Minimum_Output = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Resister_Terminator = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Span_Compensate = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Zero_Compensate = System.BitConverter.ToSingle(Data, offset)

                    offset += 4
                    mAnalogInfo(n).Bias_Compensate = System.BitConverter.ToSingle(Data, offset)
                    offset += 4

                    bdAnalogs(n).DataSource = mAnalogInfo(n)

                Next

                For n = 0 To 3

                    ' Only 32 bytes are read here. Bytes 32–63 of Data still hold the last analog
                    ' record but are not used.
                    fs.Read(Data, 0, 32)
                    offset = 0
                    mCalInfo(n) = DirectCast(bdAiCals(n).DataSource, bcCalibrateInfo)

                    mCalInfo(n).Zero_0_100_mV = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Zero_0_500_mV = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Zero_0_1_Volt = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Zero_0_2_Volt = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Span_0_100_mV = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Span_0_500_mV = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Span_0_1_Volt = System.BitConverter.ToSingle(Data, offset)
                    offset += 4
                    mCalInfo(n).Span_0_2_Volt = System.BitConverter.ToSingle(Data, offset)
                    offset += 4

                    bdAiCals(n).DataSource = mCalInfo(n)

                Next

                ' One 64-byte read holds all six recording intervals and the recording control
                ' block.
                fs.Read(Data, 0, 64)
                offset = 0

                ' Entry n is decoded from bytes n × 8 to n × 8 + 7 and then assigned to
                ' bdRecItvs(n).
                For n = 0 To 5

                    mRecordITV(n).Start_Minute = Data(offset + 0)
                    mRecordITV(n).Start_Hour = Data(offset + 1)
                    mRecordITV(n).Stop_Minute = Data(offset + 2)
                    mRecordITV(n).Stop_Hour = Data(offset + 3)
                    mRecordITV(n).Interval = System.BitConverter.ToUInt16(Data, offset + 4)
                    mRecordITV(n).Average = System.BitConverter.ToUInt16(Data, offset + 6)

                    offset += 8
                    bdRecItvs(n).DataSource = mRecordITV(n)

                Next

                ' offset is 48 here. Pad byte 51 is skipped by the advance of 4 that follows.
                mRecordCtrl.Record_Mode = Data(offset + 0)
                mRecordCtrl.Record_Day_Week = Data(offset + 1)
                mRecordCtrl.Record_Total = Data(offset + 2)
                offset += 4
                mRecordCtrl.Record_Hour_Day = System.BitConverter.ToUInt32(Data, offset)
                offset += 4
                mRecordCtrl.Delay = System.BitConverter.ToUInt16(Data, offset)
                offset += 2
                mRecordCtrl.Interval = System.BitConverter.ToUInt16(Data, offset)
                offset += 2
                mRecordCtrl.Average = System.BitConverter.ToUInt16(Data, offset)
                offset += 2
                ' Roll_Over comes from byte 62, and 63 is padding.
                mRecordCtrl.Roll_Over = Data(offset)
                offset += 2

                BscRecordCtrl.DataSource = mRecordCtrl

                fs.Read(Data, 0, 64)
                offset = 0

                ' Only slot 0 (bytes 0–7) is decoded. offset stays 0 because reads use offset plus
                ' a fixed index.
                mUploadITV.Start_Minute = Data(offset + 0)
                mUploadITV.Start_Hour = Data(offset + 1)
                mUploadITV.Stop_Minute = Data(offset + 2)
                mUploadITV.Stop_Hour = Data(offset + 3)
                mUploadITV.Interval = System.BitConverter.ToUInt16(Data, offset + 4)
                mUploadITV.Average = System.BitConverter.ToUInt16(Data, offset + 6)

                BscUploadITV.DataSource = mUploadITV

                ' Advancing from 0 to 48 skips the five repeated interval slots and reaches the
                ' upload control block.
                offset += 48

                mUploadCtrl.Upload_Mode = Data(offset + 0)
                mUploadCtrl.Upload_Day_Week = Data(offset + 1)
                mUploadCtrl.Upload_Total = Data(offset + 2)
                offset += 4
                ' Upload_Hour_Day comes from 52–55, and 56–63 are not read.
                mUploadCtrl.Upload_Hour_Day = System.BitConverter.ToUInt32(Data, offset)
                offset += 12

                BscUploadCtrl.DataSource = mUploadCtrl

                fs.Read(Data, 0, 64)
                offset = 0

                ' The analog calibration object is pulled from its data source and updated in
                ' place.
                mAiCalInfo = DirectCast(BscAiCalInfo.DataSource, bcAICalInfo)
                mAiCalInfo.Zero1_1 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Zero1_2 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Zero1_3 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Zero1_4 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Span1_1 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Span1_2 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Span1_3 = System.BitConverter.ToSingle(Data, offset)
                offset += 4
                mAiCalInfo.Span1_4 = System.BitConverter.ToSingle(Data, offset)
                offset += 4

                ' NTP_Server comes from 32–63.
                ss = System.Text.Encoding.ASCII.GetString(Data, offset, 32)
                mAiCalInfo.NTP_Server = ss
                offset += 32

                BscAiCalInfo.DataSource = mAiCalInfo

                fs.Close()

                ' Runs only after every record has been decoded and the stream closed. An
                ' exception earlier skips it but leaves the objects already updated up to that
                ' point.
                GetFromNonBindingData()

                MessageBox.Show("Import config file complete", mSystem.Model_Name)

            End If

        Catch ex As Exception
            ' The error path closes the stream and shows the message with the Model_Name read
            ' before the Try as the caption.
            If Not IsNothing(fs) Then fs.Close()
            MessageBox.Show("Error: " & ex.Message, mSystem.Model_Name)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub tsBtnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnExport.Click

        ' All dialog, file and error handling happens inside Export_Config_File.
        Export_Config_File()
    End Sub

    Private Sub tsBtnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnImport.Click

        ' Import_Config_File handles its own exceptions, so the redraw below runs even after
        ' Cancel or a failed import.
        Import_Config_File()
        ' A new bitmap the size of picBoxRec is made on every click and passed first to
        ' drawTableRec, then to brushItvRec.
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

End Class
