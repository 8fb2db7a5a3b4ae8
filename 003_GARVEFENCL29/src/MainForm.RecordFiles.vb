' Downloads the logger's stored records over the USB serial channel and saves them as CSV or as
' one or more WDA files, and also clears the logger's records. The save button brackets the
' download between the CREC00 and CREC01 commands, reads the record count, and passes the chosen
' file name to SaveFileCSV or SaveFileWDA. SaveFileWDA reads raw binary chunks, splits the records
' into files by the gap between their time stamps, and builds each file as CreateHeaderWDA output,
' then one RecordToFile output per record, then CloseHeaderWDA with the record count. The header
' and the record bytes both read the form's input checkboxes and discrete mode radios at call
' time, in the same analog-then-discrete order, so those controls must stay unchanged while a file
' is written. The clear button sends one command after the user confirms.
Imports System.IO
Imports System.Text
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a file header in bytDst from offset 0 and returns its length, which the caller writes
    ''' as is. Only samp and startTime come from the caller. Every other value comes from the form:
    ''' the version and device name text, the input checkboxes, the discrete mode radios, and the
    ''' names, units and decimal-point counts. Text is written from the start of a fixed-width slot,
    ''' and the rest of the slot keeps whatever bytDst held. For that reason SaveFileWDA passes a
    ''' fresh or cleared buffer.
    ''' </summary>
    Private Function CreateHeaderWDA(ByVal samp As Integer, ByVal startTime As DateTime, ByRef bytDst() As Byte) As Integer
        Dim vByte() As Byte
        Dim vNumInput As UInt16 = 0
        Dim vSizeSamp As UInt16 = 0
        Dim strItemName As String = ""
        ' sOffset is the write position. Each field advances it by the field's fixed width, not by
        ' the number of bytes actually encoded.
        Dim sOffset = 0

        'SiteID: WISCO
        Encoding.ASCII.GetBytes("WISCO", 0, 5, bytDst, 0)
        sOffset += 5
        'Hardware Version: 1.0.0.A
        vByte = New Byte(3) {&H1, &H0, &H0, &H41}
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 4)
        sOffset += 4
        'Hardware Type: CL29
        Encoding.ASCII.GetBytes("CL29 ", 0, 5, bytDst, sOffset)
        sOffset += 5
        'FW Version
        Dim sVersion As String = ""
        sVersion = Me.txtVersion.Text
        ' Only the text's own length is encoded. The 15-byte slot is then stepped over whatever
        ' the version's length is.
        Encoding.ASCII.GetBytes(sVersion, 0, sVersion.Length, bytDst, sOffset)
        sOffset += 15
        'sampling rate
        vByte = BitConverter.GetBytes(samp)
        ' Only the low two bytes of the Integer are copied, in BitConverter's host order, which is
        ' little-endian on x86 and x64. Example: 900 becomes 84 03. A value of 65536 or more loses
        ' its upper bytes.
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2
        'start time
        bytDst(sOffset) = CType(startTime.Second, Byte)
        sOffset += 1
        bytDst(sOffset) = CType(startTime.Minute, Byte)
        sOffset += 1
        bytDst(sOffset) = CType(startTime.Hour, Byte)
        sOffset += 1
        bytDst(sOffset) = CType(startTime.Day, Byte)
        sOffset += 1
        bytDst(sOffset) = CType(startTime.Month, Byte)
        sOffset += 1
        Dim sYear As Integer = startTime.Year - 2000
        ' The year is stored as an offset from 2000. The checked conversion to Byte throws
        ' OverflowException for years outside 2000 to 2255.
        bytDst(sOffset) = CType(sYear, Byte)
        sOffset += 1
        'number of inputs
        vNumInput = 0
        ' The count covers every checked analog and discrete input, whatever mode a discrete input
        ' is in.
        For i As Integer = 0 To __AI_NUM - 1
            If (chkAiCtrls(i).Checked = True) Then
                vNumInput = CType(vNumInput + 1, UInt16)
            End If
        Next
        For i As Integer = 0 To __DI_NUM - 1
            If (chkDiCtrls(i).Checked = True) Then
                vNumInput = CType(vNumInput + 1, UInt16)
            End If
        Next
        vByte = BitConverter.GetBytes(vNumInput)
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2
        'size of samples
        vSizeSamp = CType((1 + 8 + 8 + 9), UInt16)
        ' One type byte per checked input follows. The order matches the item blocks below and the
        ' values RecordToFile writes.
        For i As Integer = 0 To __AI_NUM - 1
            If (chkAiCtrls(i).Checked = True) Then
                bytDst(sOffset) = CType(7, Byte)
                vSizeSamp = CType(vSizeSamp + (3 + 11 + 10), UInt16)
                sOffset += 1
            End If
        Next
        For i As Integer = 0 To __DI_NUM - 1
            If (chkDiCtrls(i).Checked = True) Then
                If (radDiCounters(i).Checked = True) Then
                    bytDst(sOffset) = CType(7, Byte)
                    vSizeSamp = CType(vSizeSamp + (3 + 9 + 10), UInt16)

                ElseIf (radDiStatuses(i).Checked = True) Then
                    bytDst(sOffset) = CType(0, Byte)
                    vSizeSamp = CType(vSizeSamp + 31, UInt16)
                End If
                ' A checked discrete input with neither radio selected still takes a type byte,
                ' which keeps the value bytDst already held. It adds nothing to the size and gets
                ' no item block below.
                sOffset += 1
            End If
        Next
        vByte = BitConverter.GetBytes(vSizeSamp)
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2
        'Site Name
        strItemName = Me.txtDeviceName.Text
        Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
        sOffset += 20
        'Daylight saving time
        bytDst(sOffset) = CType(1, Byte)
        sOffset += 1
        'Minimum
        vByte = BitConverter.GetBytes(0)
        ' BitConverter.GetBytes on an Integer gives four bytes, and only the low two go into the
        ' field. The maximum below is stored the same way.
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2
        'Maximum
        vByte = BitConverter.GetBytes(1440)
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2
        'Data Type
        bytDst(sOffset) = CType(0, Byte)
        sOffset += 1
        'For Analog
        For i As Integer = 0 To __AI_NUM - 1
            If (chkAiCtrls(i).Checked = True) Then
                bytDst(sOffset) = CType(1, Byte)
                sOffset += 1
                '  Item Name
                strItemName = txtAiNames(i).Text
                Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                sOffset += 12
                '  Unit
                strItemName = txtAiUnits(i).Text
                Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                sOffset += 10
                '  DPs
                bytDst(sOffset) = Convert.ToByte(numAiPoints(i).Value)
                sOffset += 1
            End If
        Next
        'Discrete
        For i As Integer = 0 To __DI_NUM - 1
            If (chkDiCtrls(i).Checked = True) Then
                If (radDiStatuses(i).Checked = True) Then
                    bytDst(sOffset) = CType(2, Byte)
                    sOffset += 1
                    '  Item Name
                    strItemName = txtDiNames(i).Text
                    Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                    sOffset += 10
                    '  Closed
                    strItemName = txtDiOns(i).Text
                    Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                    sOffset += 10
                    '  Open
                    strItemName = txtDiOffs(i).Text
                    Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                    sOffset += 10
                ElseIf (radDiCounters(i).Checked = True) Then
                    bytDst(sOffset) = CType(3, Byte)
                    sOffset += 1
                    '  Item Name
                    strItemName = txtDiNames(i).Text
                    Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                    sOffset += 10
                    '  Unit
                    strItemName = txtDiUnits(i).Text
                    Encoding.ASCII.GetBytes(strItemName, 0, strItemName.Length, bytDst, sOffset)
                    sOffset += 10
                    '  DPs
                    bytDst(sOffset) = Convert.ToByte(numDiPoints(i).Value)
                    sOffset += 1
                End If
            End If
        Next

        ' With no input checked the header is 67 bytes. Each checked input adds one type byte plus
        ' its block, so two analogs and one status input give 67 + 3 + 79 = 149.
        Return sOffset
    End Function

    ''' <summary>
    ''' Turns one downloaded record into the value bytes of a WDA record in bytDst and returns how
    ''' many bytes it wrote. vByte holds a 7-byte time stamp, then one 4-byte value per analog input
    ''' and then per discrete input. sSrc advances for every input, checked or not, so each input
    ''' keeps its fixed slot. Analog and counter values are copied unchanged. Status inputs become
    ''' bits in a shared byte.
    ''' </summary>
    Private Function RecordToFile(ByVal vByte() As Byte, ByRef bytDst() As Byte) As Integer
        ' Reading starts past the time stamp, which is never copied into the output.
        Dim sSrc As Integer = 7
        Dim sDst As Integer = 0
        Dim sShift As Byte
        Dim fValue As Single = 0

        'Analog
        For i As Integer = 0 To __AI_NUM - 1
            If (chkAiCtrls(i).Checked = True) Then
                Array.ConstrainedCopy(vByte, sSrc, bytDst, sDst, 4)
                sDst += 4
            End If
            sSrc += 4
        Next
        'Discrete
        sShift = 0
        For i As Integer = 0 To __DI_NUM - 1
            If (chkDiCtrls(i).Checked = True) Then
                If (radDiCounters(i).Checked = True) Then
                    Array.ConstrainedCopy(vByte, sSrc, bytDst, sDst, 4)
                    sDst += 4
                ElseIf (radDiStatuses(i).Checked = True) Then
                    fValue = 0
                    fValue = BitConverter.ToSingle(vByte, sSrc)
                    ' The first status input clears the byte, which still holds the previous record.
                    If sShift = 0 Then bytDst(sDst) = 0
                    ' Any nonzero value sets the bit, NaN included, because NaN = 0 is False. The
                    ' NaN filler records in SaveFileWDA therefore produce set bits.
                    If (fValue = 0) Then
                        bytDst(sDst) = CType(bytDst(sDst) + (0 << sShift), Byte)
                    Else
                        ' Example: two status inputs reading 0 and 2.5 leave bit 0 clear and set
                        ' bit 1, so the byte ends as 2.
                        bytDst(sDst) = CType(bytDst(sDst) + (1 << sShift), Byte)
                    End If
                    sShift = CType(sShift + 1, Byte)
                    ' sDst moves past the status byte after input 1, or at once when input 1 is
                    ' not a checked status input. When inputs 0 and 1 are both status inputs they
                    ' share one byte.
                    If i = 1 OrElse Not (chkDiCtrls(1).Checked = True AndAlso radDiStatuses(1).Checked = True) Then
                        sDst += 1
                    End If
                End If
            End If
            sSrc += 4
        Next

        ' sDst is the count of bytes written, and the caller passes it to stream.Write.
        Return sDst
    End Function

    ''' <summary>
    ''' Writes the trailer that follows a file's records and returns 6. It holds the record count as
    ''' four bytes in host order, then two fixed bytes. Callers write it last, and numRec counts
    ''' every RecordToFile output, NaN filler records included.
    ''' </summary>
    Private Function CloseHeaderWDA(ByVal numRec As Integer, ByRef bytDst() As Byte) As Integer

        Dim sOffset = 0
        Dim vByte() As Byte = BitConverter.GetBytes(numRec)


        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 4)
        sOffset += 4

        vByte = New Byte(1) {&HAA, &H55}
        Array.ConstrainedCopy(vByte, 0, bytDst, sOffset, 2)
        sOffset += 2

        Return sOffset
    End Function

    ''' <summary>
    ''' Applies the Gregorian rule and returns 1 or 0 instead of a Boolean, so the result can be
    ''' added straight to a day count. Examples: 2000 gives 1, 1900 gives 0, 2024 gives 1, 2023
    ''' gives 0.
    ''' </summary>
    Private Function isLeapYear(ByVal year As Integer) As Integer
        If (year Mod 400 = 0) Then
            Return 1
        ElseIf (year Mod 100 = 0) Then
            Return 0
        ElseIf (year Mod 4 = 0) Then
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Downloads total records of mDownloadRecordSize bytes each (as SaveFileCSV) and writes
    ''' their first 31 bytes, time and the six input values, as one or more WDA files, starting a
    ''' new file whenever the gap between records changes. Returns False with strResp set on any
    ''' failure. Files already finished stay on disk.
    ''' </summary>
    Private Function SaveFileWDA(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        ' stream is declared outside the Try so the Catch can close a half-written file. It is
        ' Nothing whenever no file is open, and the append step after each Select relies on that.
        Dim stream As FileStream = Nothing

        Try
            ' bytDst holds one header, record or trailer at a time. bytSRecord is the three-slot
            ' window of 31-byte records described below.
            Dim bytDst(511) As Byte
            Dim bytRecord(255) As Byte
            Dim bytSRecord()() As Byte = {New Byte(30) {}, New Byte(30) {}, New Byte(30) {}}
            Dim strCommand As String = ""
            Dim strCmd() As Byte
            Dim vByte() As Byte
            Dim sSendSize As Integer = 0
            Dim vTimeSign(2) As DateTime
            Dim sampleGapSecs(1) As Integer
            ' Index 0 belongs to the previous record and index 1 to the current one. The -1 in
            ' daysSince2012(0) marks that no record has been seen yet.
            Dim daysSince2012() As Integer = {-1, 0}
            Dim secondOfDay() As Integer = {-1, 0}
            Dim fileSuffix As Integer = 0
            Dim strNewFileName As String = FileName
            ' Cumulative days before each month in a non-leap year. The leap day is added
            ' separately from March onward.
            Dim daysBeforeMonth() As Integer = New Integer() {0, 31, 59, 90, 120, 151, 181, 212, 243, 273, 304, 334}
            Dim LeapYear As Byte
            Dim state As StateRec = StateRec.FirstSamp
            Dim index As Integer = 0

            progressBar.Value = 0
            progressBar.Visible = True
            vByte = BitConverter.GetBytes(0)
            strCommand = ConvByteToAscii(vByte)
            ' The first command carries an index of 0, converted by ConvByteToAscii. A reply
            ' containing the error text aborts through the Catch.
            strCmd = Encoding.ASCII.GetBytes("#FFBINM" + strCommand + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' A send failure returns False straight away with the channel's message, before any
            ' file is created.
            If mHwConfig.CurrentChannel.SendMessage(strCmd) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return (False)
            End If

            strCmd = mHwConfig.CurrentChannel.GetByteData
            strCommand = Encoding.ASCII.GetString(strCmd)
            If strCommand.Contains("BINM>ERROR") Then
                Throw New Exception("Unable to set index")
            End If

            Dim recordsInFile As UInt32 = 0
            ' Every downloaded record occupies mDownloadRecordSize bytes in the reply, but only
            ' its first 31 are used below.
            mDownloadRecordSize = gMax_Rec_Size - 4 + 7
            Dim totalBytes As Integer = total * mDownloadRecordSize
            Dim downloadedBytes As Integer = 0
            Dim remain As Integer = total
            Do
                Dim Start_Count As Integer = 0
                ' Records are requested in chunks of at most 32768, and the count is sent as four
                ' hex digits. Example: 40000 records take one pass of 32768 ("8000") and one of
                ' 7232 ("1C40").
                If (remain > 32768) Then
                    Start_Count = 32768
                Else
                    Start_Count = remain
                End If

                'first
                strCommand = Start_Count.ToString("X4")
                strCmd = Encoding.ASCII.GetBytes("#FFRRE2" + strCommand + vbCr)

                mHwConfig.CurrentChannel.ReceiveTimeout = 1000

                Dim iRead As Integer = Start_Count * mDownloadRecordSize
                Dim Flag As Boolean = True
                Dim iBuffer As Integer = 0
                Dim USBPort As bcChannelUSB = mHwConfig.CurrentChannel
                Dim nReadFirst As Integer
                Dim nBuffFirst As Integer
                ' Stale bytes are drained first so they are not counted as record data. The reply
                ' is read straight from the port as raw binary, Start_Count records of
                ' mDownloadRecordSize bytes each.
                If (USBPort.COMPort.BytesToRead > 0) Then
                    USBPort.COMPort.ReadExisting()
                End If
                USBPort.COMPort.Write(strCmd, 0, strCmd.Length)
                ' ReDim gives iRead + 1 bytes, and the loop stops when exactly iRead bytes have
                ' arrived, or throws when no byte arrives within 1000 ms.
                ReDim strCmd(iRead)
                Dim lastDataTime As DateTime = DateTime.Now
                ' The loop polls without waiting and reads whatever BytesToRead reports.
                ' lastDataTime is reset whenever bytes arrive, so the timeout measures only
                ' silence, not the total transfer time.
                Do While (Flag)
                    ' Read all immediately available bytes
                    nReadFirst = USBPort.COMPort.BytesToRead
                    nBuffFirst = USBPort.COMPort.Read(strCmd, iBuffer, nReadFirst)
                    If nBuffFirst > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If

                    iBuffer += nBuffFirst
                    downloadedBytes += nBuffFirst
                    ' totalBytes is the whole download in bytes. Example: 1000 records of 31 bytes
                    ' are 31000 bytes, so after 15500 bytes a bar with Maximum 100 shows 50.
                    progressBar.Value = CInt(downloadedBytes * progressBar.Maximum / totalBytes)
                    tlsLabel.Text = "Download " + downloadedBytes.ToString + " of " + totalBytes.ToString + " Bytes"
                    Refresh()
                    If (iBuffer = iRead) Then
                        ' Only an exact match with iRead ends the loop. The chunk is parsed only
                        ' after all of its bytes are in.
                        Flag = False
                    End If
                Loop

                ' Records pass through a window of three slots. bytSRecord(2) is the current record,
                ' (1) the previous one and (0) the one before. sampleGapSecs(0) is the gap from (0)
                ' to (1) and sampleGapSecs(1) the gap from (1) to (2). The slots, times and gaps all
                ' shift at the end of each pass.
                Dim p As Integer = 0
                ' index, state, the window slots, the times and the gaps all live outside the
                ' outer Do. The windowing therefore runs on unbroken from the last record of one
                ' chunk to the first record of the next.
                While Start_Count > 0
                    'Get signal.
                    Dim year As UInt16 = 0
                    Dim month As Byte = 0
                    Dim day As Byte = 0
                    Dim hour As Byte = 0
                    Dim minute As Byte = 0
                    Dim second As Byte = 0
                    ' Each record starts with 31 bytes: a 7-byte time stamp (two-byte year, then month,
                    ' day, hour, minute, second) followed by six 4-byte values.
                    Array.Copy(strCmd, p, bytSRecord(2), 0, 31)
                    p += mDownloadRecordSize
                    year = BitConverter.ToUInt16(bytSRecord(2), 0)
                    month = bytSRecord(2)(2)
                    day = bytSRecord(2)(3)
                    hour = bytSRecord(2)(4)
                    minute = bytSRecord(2)(5)
                    second = bytSRecord(2)(6)
                    ' An impossible date throws here and ends the save through the Catch. Because
                    ' of this check, month is already 1 to 12 when daysBeforeMonth(month - 1) is
                    ' read below.
                    vTimeSign(2) = New DateTime(year, month, day, hour, minute, second)
                    ' Seconds since midnight. Example: 23:50:00 gives 85800.
                    secondOfDay(1) = hour * 3600 + minute * 60 + second
                    LeapYear = CType(isLeapYear(year), Byte)
                    daysSince2012(1) = 0

                    ' daysSince2012(1) becomes a day number in which 1 January 2012 is day 1.
                    ' Example: 5 March 2013 gives 366 (for 2012) + 59 + 0 (2013 is not a leap year) +
                    ' 5 = 430.
                    For iYear As Integer = 2012 To (year - 1)
                        If (isLeapYear(iYear) = 1) Then
                            daysSince2012(1) += 366
                        Else
                            daysSince2012(1) += 365
                        End If
                    Next
                    daysSince2012(1) += daysBeforeMonth(month - 1)
                    If (month >= 3) Then
                        daysSince2012(1) += LeapYear
                    End If
                    daysSince2012(1) += day

                    ' sampleGapSecs(1) is the gap in seconds from the previous record. On the same
                    ' day it is the difference of seconds since midnight. On the next day it wraps
                    ' through midnight: 23:50:00 (85800) to 00:10:00 (600) gives 86400 - 85800 +
                    ' 600 = 1200. Two or more days apart counts as 86400. The first record gets 0
                    ' because daysSince2012(0) starts at -1.
                    If (daysSince2012(0) <> -1) Then
                        If (daysSince2012(1) - daysSince2012(0)) = 0 Then
                            sampleGapSecs(1) = secondOfDay(1) - secondOfDay(0)
                        ElseIf (daysSince2012(1) - daysSince2012(0)) = 1 Then
                            sampleGapSecs(1) = 86400 - secondOfDay(0) + secondOfDay(1)
                        Else
                            sampleGapSecs(1) = 86400
                        End If
                    Else
                        sampleGapSecs(1) = 0
                    End If

                    ' A file is written only once two consecutive gaps agree. FirstSamp takes the
                    ' first record, StartSamp checks the first gap, ConfirmSamp compares two gaps,
                    ' RepeatSamp keeps one file open and appends while the gap stays the same, and
                    ' CheckSamp follows a change. Each branch that reaches the last record (index
                    ' + 1 = total) writes out its pending slots itself, because no later pass
                    ' will; a last record left in StartSamp is written after the Select.
                    Select Case (state)
                        ' FirstSamp only ever sees the first record. If that record is also the
                        ' only one, it goes into a file of its own with rate 0, followed by a NaN
                        ' filler record.
                        Case StateRec.FirstSamp
                            state = StateRec.StartSamp
                            If (index + 1) = total Then
                                stream = File.Open(strNewFileName, FileMode.Create)

                                sSendSize = CreateHeaderWDA(0, vTimeSign(2), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                recordsInFile = 0
                                Array.Clear(bytDst, 0, bytDst.Length)
                                recordsInFile += 1
                                'For first value
                                sSendSize += RecordToFile(bytSRecord(2), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                ' recordsInFile is always 1 here, so the filler is always added.
                                ' The six value slots of bytSRecord(0), bytes 7 to 27 in steps of
                                ' 4, are overwritten with NaN. RecordToFile never reads that
                                ' slot's time stamp.
                                If (recordsInFile = 1) Then
                                    recordsInFile += 1
                                    Dim fSingle As Single = Single.NaN
                                    For j As Integer = 7 To 27 Step 4
                                        bytRecord = BitConverter.GetBytes(fSingle)
                                        Array.ConstrainedCopy(bytRecord, 0, bytSRecord(0), j, 4)
                                    Next

                                    sSendSize += RecordToFile(bytSRecord(0), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0
                                End If

                                sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                Array.Clear(bytDst, 0, bytDst.Length)
                                sSendSize = 0

                                stream.Close()
                                stream = Nothing
                            End If


                        ' StartSamp judges the gap from the previous record to the current one. A
                        ' gap over 3600 seconds, under 65535 and not a whole number of hours sends
                        ' the previous record alone into a file with rate 0 and a NaN filler, and
                        ' the next file name is chosen. Example: 5400 s takes this branch, while
                        ' 600 s or 7200 s moves on to ConfirmSamp.
                        Case StateRec.StartSamp
                            sampleGapSecs(0) = 0
                            If sampleGapSecs(1) > 3600 AndAlso sampleGapSecs(1) < 65535 AndAlso sampleGapSecs(1) Mod 3600 <> 0 Then
                                stream = File.Open(strNewFileName, FileMode.Create)
                                sSendSize = CreateHeaderWDA(0, vTimeSign(1), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                recordsInFile = 0
                                Array.Clear(bytDst, 0, bytDst.Length)
                                recordsInFile += 1
                                'For last value
                                sSendSize += RecordToFile(bytSRecord(1), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                If (recordsInFile = 1) Then
                                    recordsInFile += 1
                                    Dim fSingle As Single = Single.NaN
                                    For j As Integer = 7 To 27 Step 4
                                        bytRecord = BitConverter.GetBytes(fSingle)
                                        Array.ConstrainedCopy(bytRecord, 0, bytSRecord(0), j, 4)
                                    Next

                                    sSendSize += RecordToFile(bytSRecord(0), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0
                                End If

                                sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                Array.Clear(bytDst, 0, bytDst.Length)
                                sSendSize = 0

                                stream.Close()
                                stream = Nothing
                                fileSuffix += 1
                                ' The next file gets a numbered name, so log.wda becomes log_1.wda
                                ' and then log_2.wda. IndexOf finds the first ".wda", which
                                ' btnSvCsv_Click ensures is present before calling.
                                strNewFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & fileSuffix)

                            Else
                                ' Otherwise the pair waits for a second gap. If the current record
                                ' is the last one, both records go into one file with this gap as
                                ' the rate, starting at the previous record's time.
                                state = StateRec.ConfirmSamp
                                If (index + 1) = total Then
                                    stream = File.Open(strNewFileName, FileMode.Create)
                                    sSendSize = CreateHeaderWDA(sampleGapSecs(1), vTimeSign(1), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    recordsInFile = 0
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    For i As Integer = 1 To 2
                                        recordsInFile += 1
                                        sSendSize += RecordToFile(bytSRecord(i), bytDst)
                                        stream.Write(bytDst, 0, sSendSize)
                                        sSendSize = 0
                                    Next

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            End If

                        ' ConfirmSamp compares the gap from record 0 to record 1 with the gap from
                        ' record 1 to the current record.
                        Case StateRec.ConfirmSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                ' When the gaps differ, records 0 and 1 become a two-record file
                                ' at their own gap. The window restarts in StartSamp with the
                                ' current record still pending.
                                state = StateRec.StartSamp
                                stream = File.Open(strNewFileName, FileMode.Create)
                                sSendSize = CreateHeaderWDA(sampleGapSecs(0), vTimeSign(0), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                recordsInFile = 0
                                Array.Clear(bytDst, 0, bytDst.Length)
                                For i As Integer = 0 To 1
                                    recordsInFile += 1
                                    sSendSize += RecordToFile(bytSRecord(i), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0
                                Next

                                sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                Array.Clear(bytDst, 0, bytDst.Length)
                                sSendSize = 0

                                stream.Close()
                                stream = Nothing
                                fileSuffix += 1
                                strNewFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & fileSuffix)
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                state = StateRec.RepeatSamp
                                ' After two equal gaps the file gets rate sampleGapSecs(0), start
                                ' time vTimeSign(0) and records 0 and 1. The current record is
                                ' appended by the block after Select, or right here when it is the
                                ' last one.
                                stream = File.Open(strNewFileName, FileMode.Create)
                                sSendSize = CreateHeaderWDA(sampleGapSecs(0), vTimeSign(0), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                recordsInFile = 0
                                Array.Clear(bytDst, 0, bytDst.Length)
                                For i As Integer = 0 To 1
                                    recordsInFile += 1
                                    sSendSize += RecordToFile(bytSRecord(i), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0
                                Next

                                ' When this is the last record, it is appended and the file is
                                ' closed here. stream is left as Nothing, so the append after the
                                ' Select does not add the record a second time.
                                If (index + 1) = total Then
                                    recordsInFile += 1
                                    sSendSize += RecordToFile(bytSRecord(2), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            End If

                        ' In RepeatSamp a file is open, and each record with the same gap is
                        ' appended after the Select. A different gap closes the file without the
                        ' current record, which then starts the next one.
                        Case StateRec.RepeatSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                state = StateRec.CheckSamp
                                sSendSize += CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                Array.Clear(bytDst, 0, bytDst.Length)
                                sSendSize = 0

                                stream.Close()
                                stream = Nothing
                                fileSuffix += 1
                                strNewFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & fileSuffix)

                                If (index + 1) = total Then
                                    ' The last record, arriving just after the change, goes alone
                                    ' into the new file with rate 0 and a NaN filler.
                                    stream = File.Open(strNewFileName, FileMode.Create)
                                    sSendSize = CreateHeaderWDA(0, vTimeSign(2), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    recordsInFile = 0
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    recordsInFile += 1
                                    'For first value
                                    sSendSize += RecordToFile(bytSRecord(2), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    If (recordsInFile = 1) Then
                                        recordsInFile += 1
                                        Dim fSingle As Single = Single.NaN
                                        For j As Integer = 7 To 27 Step 4
                                            bytRecord = BitConverter.GetBytes(fSingle)
                                            Array.ConstrainedCopy(bytRecord, 0, bytSRecord(0), j, 4)
                                        Next

                                        sSendSize += RecordToFile(bytSRecord(0), bytDst)
                                        stream.Write(bytDst, 0, sSendSize)
                                        sSendSize = 0
                                    End If

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                ' Same gap on the last record: it is appended, and the trailer
                                ' counts every record the file received.
                                If (index + 1) = total Then
                                    recordsInFile += 1
                                    sSendSize += RecordToFile(bytSRecord(2), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            End If

                        ' CheckSamp follows a file closed on a gap change. sampleGapSecs(0) is the
                        ' changed gap, and sampleGapSecs(1) is the gap from record 1 to the
                        ' current record.
                        Case StateRec.CheckSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                ' The gaps differ again, so records 1 and 2 stay pending as a new
                                ' pair in ConfirmSamp. If this is the last record, both are
                                ' written now at the newest gap.
                                state = StateRec.ConfirmSamp
                                If (index + 1) = total Then
                                    stream = File.Open(strNewFileName, FileMode.Create)
                                    sSendSize = CreateHeaderWDA(sampleGapSecs(1), vTimeSign(1), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    recordsInFile = 0
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    For i As Integer = 1 To 2
                                        recordsInFile += 1
                                        sSendSize += RecordToFile(bytSRecord(i), bytDst)
                                        stream.Write(bytDst, 0, sSendSize)
                                        sSendSize = 0
                                    Next

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                ' The new gap holds, so a file opens at that rate starting with
                                ' record 1. The current record is appended after the Select, or
                                ' right here when it is the last one.
                                state = StateRec.RepeatSamp
                                stream = File.Open(strNewFileName, FileMode.Create)
                                sSendSize = CreateHeaderWDA(sampleGapSecs(1), vTimeSign(1), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                recordsInFile = 0
                                Array.Clear(bytDst, 0, bytDst.Length)
                                recordsInFile += 1
                                sSendSize += RecordToFile(bytSRecord(1), bytDst)
                                stream.Write(bytDst, 0, sSendSize)
                                sSendSize = 0

                                If (index + 1) = total Then
                                    recordsInFile += 1
                                    sSendSize += RecordToFile(bytSRecord(2), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    sSendSize = 0

                                    sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                                    stream.Write(bytDst, 0, sSendSize)
                                    Array.Clear(bytDst, 0, bytDst.Length)
                                    sSendSize = 0

                                    stream.Close()
                                    stream = Nothing
                                End If
                            End If

                    End Select

                    ' The last record is still pending when its state is StartSamp here: after a lone
                    ' record or a pair whose intervals differ. It goes alone into a file of its own.
                    If (index + 1) = total AndAlso index > 0 AndAlso state = StateRec.StartSamp Then
                        stream = File.Open(strNewFileName, FileMode.Create)
                        sSendSize = CreateHeaderWDA(0, vTimeSign(2), bytDst)
                        stream.Write(bytDst, 0, sSendSize)
                        sSendSize = 0

                        recordsInFile = 0
                        Array.Clear(bytDst, 0, bytDst.Length)
                        recordsInFile += 1
                        'For first value
                        sSendSize += RecordToFile(bytSRecord(2), bytDst)
                        stream.Write(bytDst, 0, sSendSize)
                        sSendSize = 0

                        If (recordsInFile = 1) Then
                            recordsInFile += 1
                            Dim fSingle As Single = Single.NaN
                            For j As Integer = 7 To 27 Step 4
                                bytRecord = BitConverter.GetBytes(fSingle)
                                Array.ConstrainedCopy(bytRecord, 0, bytSRecord(0), j, 4)
                            Next

                            sSendSize += RecordToFile(bytSRecord(0), bytDst)
                            stream.Write(bytDst, 0, sSendSize)
                            sSendSize = 0
                        End If

                        sSendSize = CloseHeaderWDA(CType(recordsInFile, Integer), bytDst)
                        stream.Write(bytDst, 0, sSendSize)
                        Array.Clear(bytDst, 0, bytDst.Length)
                        sSendSize = 0

                        stream.Close()
                        stream = Nothing
                    End If

                    ' An open stream here means a RepeatSamp file that continues, so the current
                    ' record is appended and counted. Its trailer is written later, when the gap
                    ' changes or the last record arrives.
                    If Not IsNothing(stream) Then
                        recordsInFile += 1
                        sSendSize += RecordToFile(bytSRecord(2), bytDst)
                        stream.Write(bytDst, 0, sSendSize)
                        sSendSize = 0
                        Array.Clear(bytDst, 0, bytDst.Length)
                    End If
                    'For next record
                    daysSince2012(0) = daysSince2012(1)
                    secondOfDay(0) = secondOfDay(1)
                    sampleGapSecs(0) = sampleGapSecs(1)
                    vTimeSign(0) = vTimeSign(1)
                    vTimeSign(1) = vTimeSign(2)
                    Array.Copy(bytSRecord(1), 0, bytSRecord(0), 0, 31)
                    Array.Copy(bytSRecord(2), 0, bytSRecord(1), 0, 31)

                    remain -= 1
                    Start_Count -= 1
                    index += 1
                    ' This Exit Do is the only way out of the outer loop. It fires once every
                    ' record across all chunks has been handled.
                    If (index >= total) Then
                        Exit Do
                    End If
                End While

            Loop


            Return (True)
        Catch ex As Exception
            ' Only a file still open is closed here, and its trailer is not written.
            If Not IsNothing(stream) Then
                stream.Close()
            End If
            strResp = ex.Message
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole save. It checks the channel, sends CREC00 and requires CREC&gt;OK, reads the
    ''' record count, lets the user pick a file and dispatches by extension. Failures inside the Try
    ''' are shown as a message box instead of propagating.
    ''' </summary>
    Private Sub btnSvCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCsv.Click
        Dim strResp As String = ""
        Dim nTotRecNo As UInt32
        Dim strCmd() As Byte
        Dim strResultData() As Byte
        Dim asciiResult As String
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
        ElseIf (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
        Else
            'set local record index = logger record index
            strCmd = Encoding.ASCII.GetBytes("#FFCREC00" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(strCmd) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            strResultData = mHwConfig.CurrentChannel.GetByteData
            asciiResult = Encoding.ASCII.GetString(strResultData)
            If (asciiResult.Contains("CREC>OK") = False) Then
                MessageBox.Show("Save file error!", "Utility")
                Exit Sub
            End If
            Try
                'get number of records
                strCmd = Encoding.ASCII.GetBytes("#FFRNUM" + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If mHwConfig.CurrentChannel.SendMessage(strCmd) = False Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                    Exit Sub
                End If
                strResultData = mHwConfig.CurrentChannel.GetByteData
                asciiResult = Encoding.ASCII.GetString(strResultData)
                If asciiResult.Contains("RNUM>") Then
                    ' The count is taken from the 16 characters after the five-character prefix,
                    ' so the prefix must sit at the start of the reply. The first four bytes of
                    ' the converted result are read as a UInt32.
                    Dim vData() As Byte = ConvValueAsciiToByte(asciiResult.Substring(5, 16), 16)
                    nTotRecNo = BitConverter.ToUInt32(vData, 0)
                    ' An empty logger ends here through Exit Sub, and the Finally below still
                    ' runs.
                    If (nTotRecNo = 0) Then
                        MessageBox.Show("Record data is empty", "Utility")
                        Exit Sub
                    End If
                End If

                Cursor = Cursors.WaitCursor
                Me.svRec.Filter = "CSV Files (*.csv)|*.csv|WDA Files (*.wda)|*.wda"
                If (svRec.ShowDialog = DialogResult.OK) Then
                    ' Contains is case-sensitive and ".csv" is tested first. A name with neither
                    ' lowercase extension saves nothing and shows no message.
                    If (svRec.FileName.Contains(".csv") = True) Then
                        If SaveFileCSV(svRec.FileName, strResp, CInt(nTotRecNo)) = True Then
                            MessageBox.Show("Save File Successfully.", "Utility")
                        Else
                            ' A False result is rethrown carrying strResp, so the Catch shows it
                            ' with the "Error! " prefix.
                            Throw New Exception(strResp)
                        End If
                    ElseIf (svRec.FileName.Contains(".wda") = True) Then
                        If SaveFileWDA(svRec.FileName, strResp, CInt(nTotRecNo)) = True Then
                            MessageBox.Show("Save File Successfully.", "Utility")
                        Else
                            Throw New Exception(strResp)
                        End If
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, "Utility")
            Finally
                ' Sent on every path after CREC00 is answered, including an empty or unread count, errors
                ' and a cancelled dialog.
                strCmd = Encoding.ASCII.GetBytes("#FFCREC01" + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If mHwConfig.CurrentChannel.SendMessage(strCmd) = False Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                End If
                strResultData = mHwConfig.CurrentChannel.GetByteData
                asciiResult = Encoding.ASCII.GetString(strResultData)
                If (asciiResult.Contains("CREC>OK") = False) Then
                    MessageBox.Show("Save file error!", "Utility")
                End If
                ' The cursor, progress bar and status label are reset last, after the CREC01
                ' exchange, on every path through the Try.
                Cursor = Cursors.Default
                progressBar.Visible = False
                tlsLabel.Text = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends a single command. Success is reported, and the shown
    ''' record count set to 0, only when the reply contains BIC2&gt;EMPTY. Any other reply ends
    ''' silently with the cursor restored.
    ''' </summary>
    Private Sub btnClrRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrRec.Click
        Dim strCmd() As Byte
        Dim strResultData() As Byte
        Dim asciiResult As String
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        Else
            If (MessageBox.Show("Do you want to clear all records?", "Utility", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                setWaitCursor()
                strCmd = Encoding.ASCII.GetBytes("#FFBIC2" + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If mHwConfig.CurrentChannel.SendMessage(strCmd) = False Then
                    ' The cursor is restored before the message because Exit Sub skips the reset
                    ' further down.
                    setDefaultCursor()
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                    Exit Sub
                End If
                strResultData = mHwConfig.CurrentChannel.GetByteData

                asciiResult = Encoding.ASCII.GetString(strResultData)
                ' The reply is only searched for the text, so a longer reply that contains it
                ' still counts as success.
                If (asciiResult.Contains("BIC2>EMPTY")) Then
                    txtNumRec.Text = "0"
                    MessageBox.Show("Clear all records successful", "Utility")
                End If
                setDefaultCursor()
            End If
        End If
    End Sub
End Class
