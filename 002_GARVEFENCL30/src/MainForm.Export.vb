Imports System.IO
Imports System.IO.Ports
Imports MELVANEX1
Partial Public Class MainForm
	Inherits Form

	''' <summary>
	''' Writes the form's settings as consecutive sections. Each section is built in one 64-byte
	''' buffer, zero-padded, then written. Multi-byte numbers use BitConverter order, which is
	''' little-endian on Windows. Only the leading bytes of each conversion are kept, so each
	''' property's type decides what lands in a slot.
	''' </summary>
	Private Sub Export_Config_File()
		Dim FileOut As FileStream = Nothing
		' Indices 0 to 63 give 64 bytes. A section that runs past this makes GetBytes or
		' ConstrainedCopy throw ArgumentException, which ends the export through the Catch.
		Dim FileBuffer(63) As Byte
		Dim TmpByteArrays(63) As Byte
		Dim TmpStr As String
		Dim iX As Int32
		Me.Cursor = Cursors.WaitCursor
		Try
			svRec.Filter = "Config Files ( *.cfg )|*.cfg"
			' If the dialog is cancelled, no file is created or truncated.
			If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then
				' Model Information
				FileOut = File.Open(svRec.FileName, System.IO.FileMode.Create)
				' This runs after FileMode.Create has already truncated the target, so if it
				' throws, an empty file is left behind.
				SetToNonBindingData()
				' Zeroing first means unused slot bytes are written as 0, which pads short
				' strings.
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				'Model Name 15 Bytes
				TmpStr = BscSystemInfo.DataSource.Model_Name
				' ASCII writes one byte per character and turns non-ASCII characters into '?'. A
				' Nothing string throws at .Length. A string longer than its slot spills into the
				' next field's bytes.
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				' The Model Name slot is 12 bytes; every later offset in this section follows it.
				iX = iX + 12
				'FW Version 7 Bytes
				TmpStr = BscSystemInfo.DataSource.FW_Version
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				' The slot takes 8 bytes for a 7-byte value, so a full-length version is still
				' followed by at least one zero byte.
				iX = iX + 8
				'HW Version 5 Bytes
				TmpStr = BscSystemInfo.DataSource.HW_Version
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 6
				'Serial Number 7 Bytes
				TmpStr = BscSystemInfo.DataSource.Serial_Number
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 8
				'MacAddress 6 Bytes
				TmpByteArrays = {&H0, &H50, &HC2, &H3D, &H41, &H1}
				Array.ConstrainedCopy(TmpByteArrays, 0, FileBuffer, iX, 6)
				iX = iX + 6
				'User Code 2 Bytes
				Array.ConstrainedCopy(BitConverter.GetBytes(1511), 0, FileBuffer, iX, 2)
				iX = iX + 2
				'Device Tag 20 Bytes
				TmpStr = "CL29"
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				' The 20-byte tag gets 22 bytes, leaving two zero bytes after it.
				iX = iX + 22
				' Only iX bytes are written, so this section's length is the sum of the advances
				' above, not 64.
				FileOut.Write(FileBuffer, 0, iX)

				' Network Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' APN String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Access_Point_Name
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				' The APN, user name and password slots add up to 32 + 16 + 16 = 64, which fills
				' the buffer exactly. Widening any of them needs a larger buffer.
				iX = iX + 32
				' Username String Length = 16 Byte
				TmpStr = BscNetworkInfo.DataSource.User_Name
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 16
				' Password String Length = 16 Byte
				TmpStr = BscNetworkInfo.DataSource.Password
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 16
				FileOut.Write(FileBuffer, 0, iX)

				'Ethernet Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Use DHCP
				'Local IP 4 Byte
				'Subnet Mask 4 Byte
				'Local Gateway 4 Byte
				TmpByteArrays = {&HC0, &HA8, &H0, &H1, &HC0, &HA8, &H0, &H2, &HFF, &HFF, &HFF, &H0, &HC0, &HA8, &H0, &H3, &HC0, &HA8, &H0, &H4, &HC0, &HA8, &H0, &H5}
				' Exactly 24 bytes are copied, so the literal must have at least 24 elements.
				Array.ConstrainedCopy(TmpByteArrays, 0, FileBuffer, iX, 24)
				iX = iX + 24
				' Remote Host 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Remote_Host
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				' Remote Port 2 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscNetworkInfo.DataSource.Remote_Port), 0, FileBuffer, iX, 2)
				' The port takes 2 bytes and the advance is 8, leaving 6 zero bytes. 24 + 32 + 8 =
				' 64 bytes.
				iX = iX + 8
				FileOut.Write(FileBuffer, 0, iX)

				'Path Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Cloud Path String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Path
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				' Script File String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Script
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				FileOut.Write(FileBuffer, 0, iX)

				'Group Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Group Name String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Group_Name
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				' Group Key String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Group_Key
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				FileOut.Write(FileBuffer, 0, iX)

				'Database Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Table Name String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Table_Name
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				' Device Name String Length = 32 Byte
				TmpStr = BscNetworkInfo.DataSource.Device_Name
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32
				FileOut.Write(FileBuffer, 0, iX)

				'Digital Input Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Each of the two channels is written as its own record, and the buffer is cleared
				' after each one, so the next channel starts again at offset 0.
				For di As Int32 = 0 To 1
					' Digital Input Name String Length = 16 Byte
					TmpStr = bdDiInfos(di).DataSource.Name
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 16
					' Digital Input Unit String Length = 5 Byte
					TmpStr = bdDiInfos(di).DataSource.Unit
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 12
					' Digital Input Decimal Point = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdDiInfos(di).DataSource.Point), 0, FileBuffer, iX, 1)
					iX = iX + 1
					' Digital Input Meter Type = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdDiInfos(di).DataSource.Type), 0, FileBuffer, iX, 1)
					iX = iX + 1
					' Digital Input Control 1 = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdDiInfos(di).DataSource.Control), 0, FileBuffer, iX, 1)
					' Control takes one byte and the advance is 2, leaving a zero pad byte. The
					' analog block below does the same.
					iX = iX + 2
					' Digital Input Multiply 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdDiInfos(di).DataSource.Multiply), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Digital Input Message to Trigger On 5 Byte
					TmpStr = bdDiInfos(di).DataSource.Message_On
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 12
					' Digital Input Message To Trigger Off 16 Byte
					TmpStr = bdDiInfos(di).DataSource.Message_Off
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 16

					FileOut.Write(FileBuffer, 0, iX)
					Array.Clear(FileBuffer, 0, FileBuffer.Length)
					iX = 0
				Next

				'Analog Input Information
				For ai As Int32 = 0 To 3
					' Analog Input Name String Length = 16 Byte
					TmpStr = bdAnalogs(ai).DataSource.Name
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 16

					' Analog Input Unit String Length = 5 Byte
					TmpStr = bdAnalogs(ai).DataSource.Unit
					System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
					iX = iX + 12

					' Analog Input Decimal Point = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Point), 0, FileBuffer, iX, 1)
					iX = iX + 1

					' Analog Input Meter Type = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Type), 0, FileBuffer, iX, 1)
					iX = iX + 1

					' Analog Input Control 1 = 1 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Control), 0, FileBuffer, iX, 1)
					iX = iX + 2

					' Analog Input Maximum Input 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Maximum_Input), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Minimum Input 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Minimum_Input), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Maximum Output 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Maximum_Output), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Minimum Output 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Minimum_Output), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Resister Terminator 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Resister_Terminator), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Span Compensate 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Span_Compensate), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Zero Compensate 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Zero_Compensate), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Analog Input Bias Compensate 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAnalogs(ai).DataSource.Bias_Compensate), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' The whole 64-byte buffer is written, not iX. Each analog record is therefore
					' a fixed 64 bytes with a zero tail, and writing iX instead would shift every
					' later section.
					FileOut.Write(FileBuffer, 0, FileBuffer.Length)
					Array.Clear(FileBuffer, 0, FileBuffer.Length)
					iX = 0
				Next

				'Analog Input Calibration Information
				For ai As Int32 = 0 To 3
					' Zero 0 - 100 Mv 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Zero_0_100_mV), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Zero 0 - 500 Mv 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Zero_0_500_mV), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Zero 0 - 1 Volt 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Zero_0_1_Volt), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Zero 0 - 2 Volt 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Zero_0_2_Volt), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Span 0 - 100 Mv 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Span_0_100_mV), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Span 0 - 500 Mv 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Span_0_500_mV), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Span 0 - 1 Volt 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Span_0_1_Volt), 0, FileBuffer, iX, 4)
					iX = iX + 4
					' Span 0 - 2 Volt 4 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdAiCals(ai).DataSource.Span_0_2_Volt), 0, FileBuffer, iX, 4)
					iX = iX + 4

					' Each channel takes eight 4-byte values, so 32 bytes per channel and 128
					' bytes for all four.
					FileOut.Write(FileBuffer, 0, iX)
					' This clear also leaves the buffer zeroed and iX at 0 for the record section,
					' which has no Array.Clear of its own.
					Array.Clear(FileBuffer, 0, FileBuffer.Length)
					iX = 0
				Next

				'Record Information
				' Recording Intervals
				For r As Int32 = 0 To 5
					' Start Minute 1 Byte
					FileBuffer(iX + 0) = CType(bdRecItvs(r).DataSource.Start_Minute, Byte)
					'Start Hour 1 Byte 
					FileBuffer(iX + 1) = CType(bdRecItvs(r).DataSource.Start_Hour, Byte)
					'Stop Minute 1 Byte
					FileBuffer(iX + 2) = CType(bdRecItvs(r).DataSource.Stop_Minute, Byte)
					'Stop Hour 1 Byte 
					FileBuffer(iX + 3) = CType(bdRecItvs(r).DataSource.Stop_Hour, Byte)
					' The four byte casts above throw OverflowException for values outside 0–255,
					' which aborts the export. Six entries of 8 bytes make 48 bytes.
					iX = iX + 4
					'Recording_Interval 2 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdRecItvs(r).DataSource.Interval), 0, FileBuffer, iX, 2)
					iX = iX + 2
					'Averaging_Interval 2 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(bdRecItvs(r).DataSource.Average), 0, FileBuffer, iX, 2)
					iX = iX + 2
				Next

				'Record Mode 1 Byte
				FileBuffer(iX + 0) = CType(BscRecordCtrl.DataSource.Record_Mode, Byte)
				'Record on Day Week? 1 Byte
				FileBuffer(iX + 1) = CType(BscRecordCtrl.DataSource.Record_Day_Week, Byte)
				'Record on total Day or week 1 Byte
				FileBuffer(iX + 2) = CType(BscRecordCtrl.DataSource.Record_Total, Byte)
				'Record Spare 1 Byte
				FileBuffer(iX + 3) = &H0
				iX = iX + 4
				'Record on Hour day 4 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscRecordCtrl.DataSource.Record_Hour_Day), 0, FileBuffer, iX, 4)
				iX = iX + 4
				'Record Delay 2 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscRecordCtrl.DataSource.Delay), 0, FileBuffer, iX, 2)
				iX = iX + 2
				'Record Interval 2 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscRecordCtrl.DataSource.Interval), 0, FileBuffer, iX, 2)
				iX = iX + 2
				'Record Average 2 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscRecordCtrl.DataSource.Average), 0, FileBuffer, iX, 2)
				iX = iX + 2
				'NRV Roll Over 2 Byte
				FileBuffer(iX) = CType(BscRecordCtrl.DataSource.Roll_Over, Byte)
				' Roll_Over fills one byte and the advance is 2, leaving a zero pad byte.
				iX = iX + 2
				' 48 + 4 + 4 + 2 + 2 + 2 + 2 = 64, so the record section fills the buffer exactly.
				' Any added field needs a larger buffer.
				FileOut.Write(FileBuffer, 0, iX)

				'Upload Information
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Upload Intervals
				For r As Int32 = 0 To 5
					' Start Minute 1 Byte
					FileBuffer(iX + 0) = CType(BscUploadITV.DataSource.Start_Minute, Byte)
					'Start Hour 1 Byte 
					FileBuffer(iX + 1) = CType(BscUploadITV.DataSource.Start_Hour, Byte)
					'Stop Minute 1 Byte
					FileBuffer(iX + 2) = CType(BscUploadITV.DataSource.Stop_Minute, Byte)
					'Stop Hour 1 Byte 
					FileBuffer(iX + 3) = CType(BscUploadITV.DataSource.Stop_Hour, Byte)
					iX = iX + 4
					'Recording_Interval 2 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(BscUploadITV.DataSource.Interval), 0, FileBuffer, iX, 2)
					iX = iX + 2
					'Averaging_Interval 2 Byte
					Array.ConstrainedCopy(BitConverter.GetBytes(BscUploadITV.DataSource.Average), 0, FileBuffer, iX, 2)
					iX = iX + 2
				Next

				'Upload Mode 1 Byte
				FileBuffer(iX + 0) = CType(BscUploadCtrl.DataSource.Upload_Mode, Byte)
				'Upload on Day Week? 1 Byte
				FileBuffer(iX + 1) = CType(BscUploadCtrl.DataSource.Upload_Day_Week, Byte)
				'Upload on total Day or week 1 Byte
				FileBuffer(iX + 2) = CType(BscUploadCtrl.DataSource.Upload_Total, Byte)
				'Upload Spare 1 Byte
				FileBuffer(iX + 3) = &H0
				iX = iX + 4
				'Upload on Hour day 4 Byte
				Array.ConstrainedCopy(BitConverter.GetBytes(BscUploadCtrl.DataSource.Upload_Hour_Day), 0, FileBuffer, iX, 4)
				' After the 4-byte copy, the advance is 12, so this section's length is 52 plus
				' 12.
				iX = iX + 12
				FileOut.Write(FileBuffer, 0, iX)

				'AI Z1 Z2 Z3 Z4 S1 S2 S3 S4
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0
				' Eight 4-byte values (32 bytes) plus the 32-byte NTP slot make exactly 64 bytes.
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_1), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_2), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_3), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Zero1_4), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_1), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_2), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_3), 0, FileBuffer, iX, 4)
				iX = iX + 4
				Array.ConstrainedCopy(BitConverter.GetBytes(BscAiCalInfo.DataSource.Span1_4), 0, FileBuffer, iX, 4)
				iX = iX + 4
				'NTP server Address 32 Byte
				TmpStr = BscAiCalInfo.DataSource.NTP_Server
				System.Text.Encoding.ASCII.GetBytes(TmpStr, 0, TmpStr.Length, FileBuffer, iX)
				iX = iX + 32

				FileOut.Write(FileBuffer, 0, iX)
				Array.Clear(FileBuffer, 0, FileBuffer.Length)
				iX = 0

				' Closing here flushes the sections before the success message is shown.
				FileOut.Close()
				MsgBox("Export config file complete")
			End If
		Catch ex As Exception
			' After an error, the file stays on disk holding only the sections written before the
			' failure.
			If Not IsNothing(FileOut) Then FileOut.Close()
			MsgBox("Error: " & ex.Message)
		Finally
			' The cursor is restored after success, cancel or error alike.
			Me.Cursor = Cursors.Default
		End Try
	End Sub

End Class
