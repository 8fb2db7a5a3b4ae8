' Windows Forms handlers that talk to a data logger over mHwConfig.CurrentChannel with ASCII
' commands made of "#FF", a command code and a carriage return, and that judge text replies by
' substrings such as "CREC>OK" or "BINM>ERROR". Saving records starts in btnSvCsv_Click, which
' brackets the work between CREC00 and CREC01, reads the record count and passes it to
' SaveFileWDA. SaveFileWDA downloads the records in batches straight from the serial port and
' splits them into WDA files by sampling interval. Other handlers clear the records, read the
' logger state line by line into txtLogger and save it as text, and clear that state. The handlers
' share the channel, the svRec dialog, progressBar and tlsLabel; SaveFileWDA shows the progress
' bar and btnSvCsv_Click hides it again.
Imports System.IO
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Downloads total records of __RecSize bytes each (as SaveFileCSV) and writes their first 31
    ''' bytes, time and the six input values, as WDA files, starting a new file
    ''' whenever the interval between records changes. The first file uses FileName and later ones
    ''' insert _1, _2 and so on before ".wda". On failure it returns False with the reason in
    ''' strResp, and files already closed stay on disk.
    ''' </summary>
    Private Function SaveFileWDA(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        ' SaveFile is the WDA file currently open. Between records it stays open only while the
        ' state is RepeatSamp, and the Catch block closes it if it is set.
        Dim SaveFile As FileStream = Nothing

        ' dataBuf is the 512-byte staging buffer that CreateHeaderWDA, RecordToFile and
        ' CloseHeaderWDA fill. TotalByte holds how many of its bytes the next write takes and is
        ' reset to 0 after each write.
        Dim dataBuf(511) As Byte
        Dim strCmds As String
        Dim cmds() As Byte

        Dim tmpHex() As Byte

        Dim TotalByte As Integer = 0

        ' cindex numbers the files after the first one. WdaFile is the name the next file will be
        ' created under.
        Dim cindex As Integer = 0
        Dim WdaFile As String = FileName

        ' TotalSampField(1) is the gap in seconds between the previous record and the current one,
        ' and TotalSampField(0) is the gap just before that.
        Dim TotalSampField(1) As Integer
        ' DateTimeField keeps the timestamps of the same three records held in DataReading. The
        ' entry for a file's first record becomes that file's header time.
        Dim DateTimeField(2) As DateTime 'For save header time
        ' Days before the first of each month in a non-leap year, indexed by month minus one;
        ' March is 59 = 31 + 28.
        Dim daysBeforeMonth As Integer() = {0, 31, 59, 90, 120, 151, 181, 212, 243, 273, 304, 334}
        ' Index 0 holds the previous record's value and index 1 the current one's. The -1 means no
        ' previous record yet, which gives the first record an interval of 0.
        Dim DayTotalField As Integer() = {-1, 0}
        Dim TimeTotalField As Integer() = {-1, 0}

        ' DataReading is a three-record window: slot 2 is the record just read, slot 1 the one
        ' before it, and slot 0 the one before that. The slots shift down at the end of each pass.
        Dim DataReading As Byte()() = {New Byte(30) {}, New Byte(30) {}, New Byte(30) {}}
        Dim StateMachine As StateRec = StateRec.FirstSamp

        Dim current As Integer = 0

        Dim RecMsg As String = ""

        Try
            progressBar.Value = 0
            progressBar.Visible = True
            ' BINM with the ASCII form of a four-byte zero sets the device's read index. A reply
            ' containing "BINM>ERROR" ends the download through the Catch.
            tmpHex = BitConverter.GetBytes(0) 'Start from index 0
            strCmds = ConvByteToAscii(tmpHex)
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFBINM" + strCmds + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If
            cmds = mHwConfig.CurrentChannel.GetByteData()
            strCmds = System.Text.Encoding.ASCII.GetString(cmds)
            If strCmds.Contains("BINM>ERROR") Then
                Throw New Exception("Unable to set index")
            End If

            Dim totalCount As UInt32 = 0
            ' Bytes per record as sent by the device are gMax_Rec_Size minus 4 plus 7, so a value
            ' of 40 gives 43. totalBytesReading is the size of the whole download and is used only
            ' for the progress display.
            __RecSize = gMax_Rec_Size - &H4 + 7
            Dim totalBytesReading As Integer = total * __RecSize
            Dim byteReadingCount As Integer = 0
            Dim recordsLeft As Integer = total
            Dim recordsRequested = 0

            ' Each pass of the outer loop fetches one batch. recordsLeft counts the records
            ' still to fetch.
            Do
                recordsRequested = 0
                'SBT only allows to read 32768 records at a time
                If recordsLeft > 32768 Then
                    recordsRequested = 32768
                Else
                    recordsRequested = recordsLeft
                End If
                strCmds = recordsRequested.ToString("X4")

                cmds = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" + strCmds + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                Dim bytesToRead As Integer = recordsRequested * __RecSize
                Dim tryAgain = True
                Dim readCount As Integer = 0
                Dim byteRead As Integer = 0
                ' Bytes already waiting are discarded first so the binary reply is not shifted by
                ' leftover text. The channel must be a bcChannelUSB; any other type fails the cast
                ' and ends the download through the Catch.
                If DirectCast(mHwConfig.CurrentChannel, bcChannelUSB).COMPort.BytesToRead > 0 Then
                    DirectCast(mHwConfig.CurrentChannel, bcChannelUSB).COMPort.ReadExisting()
                End If
                ' The reply is raw binary of recordsRequested * __RecSize bytes, so it is written and
                ' read directly on the serial port.
                DirectCast(mHwConfig.CurrentChannel, bcChannelUSB).COMPort.Write(cmds, 0, cmds.Length)
                ' cmds is reused as the receive buffer. ReDim allocates bytesToRead + 1 bytes and
                ' drops its previous contents.
                ReDim cmds(bytesToRead)

                ' The loop ends when readCount equals bytesToRead, and throws when no byte arrives
                ' within 1000 ms.
                Dim lastDataTime As DateTime = DateTime.Now
                ' Each pass asks only for the bytes BytesToRead reports and stores them at offset
                ' readCount, so the batch lands contiguously. The 1000 ms limit is measured from
                ' the last byte received, so a long batch may take as long as it needs while bytes
                ' keep arriving.
                While (tryAgain)
                    byteRead = DirectCast(mHwConfig.CurrentChannel, bcChannelUSB).COMPort.BytesToRead
                    byteRead = DirectCast(mHwConfig.CurrentChannel, bcChannelUSB).COMPort.Read(cmds, readCount, byteRead)
                    If byteRead > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If
                    readCount = readCount + byteRead
                    byteReadingCount = byteReadingCount + byteRead
                    ' Progress maps bytes read so far onto the bar: with Maximum 100, 250 of 1000
                    ' bytes gives 25. Me.Refresh repaints the form because this loop runs inside
                    ' the click handler.
                    progressBar.Value = CInt((byteReadingCount * progressBar.Maximum) / totalBytesReading)
                    RecMsg = "Download " & byteReadingCount.ToString & " of " & totalBytesReading.ToString & " Bytes"
                    tlsLabel.Text = RecMsg
                    Me.Refresh()
                    If readCount = bytesToRead Then
                        tryAgain = False
                    End If
                End While

                ' iCount is the byte offset of the next record in the batch buffer. It advances by
                ' a whole __RecSize, while only 31 bytes are copied out.
                Dim iCount As Integer = 0

                While recordsRequested > 0
                    Dim year As UShort = 0
                    Dim mon, day, hour, min, sec As Byte
                    Dim leap As Byte

                    Array.Copy(cmds, iCount, DataReading(2), 0, 31)
                    iCount = iCount + __RecSize

                    ' Record layout as read here: a UInt16 year in BitConverter byte order at
                    ' bytes 0–1, then month, day, hour, minute and second one byte each at 2–6.
                    ' The six values are 4-byte singles at 7, 11, 15, 19, 23 and 27.
                    year = BitConverter.ToUInt16(DataReading(2), 0)
                    mon = DataReading(2)(2)
                    day = DataReading(2)(3)
                    hour = DataReading(2)(4)
                    min = DataReading(2)(5)
                    sec = DataReading(2)(6)

                    ' New DateTime throws for an impossible field such as month 0. That ends the
                    ' whole download through the Catch, with the exception's message in strResp.
                    DateTimeField(2) = New DateTime(year, mon, day, hour, min, sec)
                    ' Seconds since midnight: 13:05:20 gives 46800 + 300 + 20 = 47120.
                    TimeTotalField(1) = hour * 3600 + min * 60 + sec
                    leap = CByte(isLeapYear(year))
                    ' DayTotalField(1) becomes a day number counted from 1 January 2012 as day 1.
                    ' For example, 10 January 2014 gives 366 + 365 + 0 + 10 = 741. Years before
                    ' 2012 add nothing in the loop.
                    DayTotalField(1) = 0

                    'Check Days total
                    For y As Integer = 2012 To year - 1
                        If (isLeapYear(y) = 1) Then
                            DayTotalField(1) += 366
                        Else
                            DayTotalField(1) += 365
                        End If
                    Next

                    DayTotalField(1) += daysBeforeMonth(mon - 1)


                    ' The leap-year term is added only from March on, once 29 February is behind.
                    If (mon >= 3) Then
                        DayTotalField(1) += leap ' Check leap year

                    End If
                    DayTotalField(1) += day

                    ' Gaps across midnight work as follows: 23:30:00 (84600 s) followed by
                    ' 00:15:00 the next day gives 86400 − 84600 + 900 = 2700. Any other day
                    ' difference is recorded as 86400, and the first record gets 0.
                    If (DayTotalField(0) <> -1) Then
                        If (DayTotalField(1) - DayTotalField(0) = 0) Then
                            TotalSampField(1) = TimeTotalField(1) - TimeTotalField(0)
                        ElseIf (DayTotalField(1) - DayTotalField(0) = 1) Then
                            TotalSampField(1) = 86400 - TimeTotalField(0) + TimeTotalField(1)
                        Else
                            TotalSampField(1) = 86400
                        End If
                    Else
                        TotalSampField(1) = 0
                    End If

                    ' FirstSamp takes the first record and StartSamp the second of a new run.
                    ' ConfirmSamp checks whether a run's second interval matches its first,
                    ' RepeatSamp extends an open run, and CheckSamp follows a run that has just
                    ' closed. Branches test current + 1 = total to write and close the final file
                    ' on the last record; a last record left in StartSamp is written after the
                    ' Select.
                    Select Case StateMachine
                        ' The first record only becomes the pending start of a run. It is written
                        ' here only when it is the single record of the download, into a file with
                        ' interval 0 padded by a NaN record.
                        Case StateRec.FirstSamp
                            StateMachine = StateRec.StartSamp
                            If (current + 1 = total) Then
                                SaveFile = File.Open(WdaFile, FileMode.Create)
                                'Create Header
                                TotalByte = CreateHeaderWDA(0, DateTimeField(2), dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                'Record parameters
                                totalCount = 0
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                totalCount += 1
                                TotalByte += RecordToFile(DataReading(2), dataBuf)

                                'write to file
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                If (totalCount = 1) Then
                                    totalCount += 1
                                    ' totalCount is 1 here, so a second record is added.
                                    ' DataReading(0) gets NaN in its six value slots, keeps its
                                    ' bytes 0–6, and is written as the file's second record.
                                    Dim d As Single = Single.NaN
                                    For j As Integer = 7 To 27 Step 4
                                        Array.ConstrainedCopy(BitConverter.GetBytes(d), 0, DataReading(0), j, 4)
                                    Next j

                                    TotalByte += RecordToFile(DataReading(0), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                End If

                                TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                TotalByte = 0
                                SaveFile.Close()
                                SaveFile = Nothing
                            End If
                        ' In StartSamp, DataReading(1) is the start of a possible run and
                        ' TotalSampField(1) is its gap to the new record.
                        Case StateRec.StartSamp
                            TotalSampField(0) = 0

                            ' A gap above one hour and below 65535 s that is not a whole number of
                            ' hours puts DataReading(1) alone into a file with interval 0. For
                            ' example, 5400 s does this (5400 mod 3600 = 1800), while 7200 s or
                            ' 600 s goes on to ConfirmSamp. The state stays StartSamp, so the new
                            ' record becomes the next candidate.
                            If (TotalSampField(1) > 3600) AndAlso
                               (TotalSampField(1) < 65535) AndAlso
                               (TotalSampField(1) Mod 3600 <> 0) Then

                                SaveFile = File.Open(WdaFile, FileMode.Create)

                                TotalByte = CreateHeaderWDA(0, DateTimeField(1), dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                totalCount = 0
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                totalCount += 1
                                TotalByte += RecordToFile(DataReading(1), dataBuf)

                                'write to file
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                If (totalCount = 1) Then
                                    totalCount += 1
                                    ' Overwriting DataReading(0) for the padding record does not
                                    ' disturb the window, because the shift at the end of the pass
                                    ' copies DataReading(1) over it.
                                    Dim d As Single = Single.NaN
                                    For j As Integer = 7 To 27 Step 4
                                        Array.ConstrainedCopy(BitConverter.GetBytes(d), 0, DataReading(0), j, 4)
                                    Next j

                                    TotalByte += RecordToFile(DataReading(0), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                End If

                                TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                TotalByte = 0
                                SaveFile.Close()
                                SaveFile = Nothing
                                ' Later names are always built from FileName, so "log.wda" is
                                ' followed by "log_1.wda", "log_2.wda" and so on. IndexOf is
                                ' case-sensitive, so the name must contain ".wda" in lower case or
                                ' Insert throws.
                                cindex += 1
                                WdaFile = FileName.Insert(FileName.IndexOf(".wda"), "_" & cindex)
                            Else
                                ' Otherwise the pair waits for a third record to confirm the
                                ' interval. If this was the last record, both go into one file
                                ' with that interval, stamped with the earlier record's time.
                                StateMachine = StateRec.ConfirmSamp
                                If (current + 1 = total) Then
                                    SaveFile = File.Open(WdaFile, FileMode.Create)
                                    'Create Header
                                    TotalByte = CreateHeaderWDA(TotalSampField(1), DateTimeField(1), dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0
                                    'Record parameters
                                    totalCount = 0
                                    Array.Clear(dataBuf, 0, dataBuf.Length)

                                    For i As Integer = 1 To 2
                                        totalCount += 1
                                        TotalByte += RecordToFile(DataReading(i), dataBuf)

                                        'write to file
                                        SaveFile.Write(dataBuf, 0, TotalByte)
                                        TotalByte = 0
                                    Next
                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If
                            End If
                        ' In ConfirmSamp, TotalSampField(0) is the gap between DataReading(0) and
                        ' DataReading(1), and TotalSampField(1) the gap between DataReading(1) and
                        ' DataReading(2).
                        Case StateRec.ConfirmSamp
                            ' Unequal gaps make records 0 and 1 a two-record file with the first
                            ' gap, and the new record starts over in StartSamp. For example, gaps
                            ' of 600 then 900 close a pair at 600 and keep the third record
                            ' pending.
                            If (TotalSampField(0) <> TotalSampField(1)) Then
                                StateMachine = StateRec.StartSamp

                                SaveFile = File.Open(WdaFile, FileMode.Create)
                                TotalByte = CreateHeaderWDA(TotalSampField(0), DateTimeField(0), dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                totalCount = 0
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                For i As Integer = 0 To 1
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(i), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0
                                Next

                                TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                TotalByte = 0
                                SaveFile.Close()
                                SaveFile = Nothing
                                cindex += 1
                                WdaFile = FileName.Insert(FileName.IndexOf(".wda"), "_" & cindex)
                            ElseIf (TotalSampField(0) = TotalSampField(1)) Then
                                ' Equal gaps confirm a run. The file is left open with records 0
                                ' and 1, and the new record is appended either here on the last
                                ' record or by the append block after the Select.
                                StateMachine = StateRec.RepeatSamp
                                SaveFile = File.Open(WdaFile, FileMode.Create)
                                TotalByte = CreateHeaderWDA(TotalSampField(0), DateTimeField(0), dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                totalCount = 0
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                For i As Integer = 0 To 1
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(i), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0
                                Next

                                If (current + 1 = total) Then
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(2), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If
                            End If
                        ' In RepeatSamp the open file holds the run so far. Equal gaps extend it
                        ' through the append block after the Select.
                        Case StateRec.RepeatSamp
                            ' A changed gap closes the run without the new record, which becomes
                            ' the candidate start of the next run in CheckSamp. If it is the last
                            ' record, it gets a padded file of its own.
                            If (TotalSampField(0) <> TotalSampField(1)) Then
                                StateMachine = StateRec.CheckSamp


                                ' TotalByte is 0 here, so only the closing block is written.
                                TotalByte += CloseHeaderWDA(totalCount, dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                TotalByte = 0
                                SaveFile.Close()
                                SaveFile = Nothing
                                cindex += 1
                                WdaFile = FileName.Insert(FileName.IndexOf(".wda"), "_" & cindex)
                                If (current + 1 = total) Then
                                    SaveFile = File.Open(WdaFile, FileMode.Create)
                                    'Create Header
                                    TotalByte = CreateHeaderWDA(0, DateTimeField(2), dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                    'Record parameters
                                    totalCount = 0
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(2), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                    If (totalCount = 1) Then
                                        totalCount += 1
                                        Dim d As Single = Single.NaN
                                        For j As Integer = 7 To 27 Step 4
                                            Array.ConstrainedCopy(BitConverter.GetBytes(d), 0, DataReading(0), j, 4)
                                        Next j

                                        TotalByte += RecordToFile(DataReading(0), dataBuf)

                                        'write to file
                                        SaveFile.Write(dataBuf, 0, TotalByte)
                                        TotalByte = 0

                                    End If

                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If

                            ElseIf (TotalSampField(0) = TotalSampField(1)) Then
                                ' On the last record the run is finished here. The append block
                                ' after the Select then finds SaveFile set to Nothing and does not
                                ' write the record a second time.
                                If (current + 1 = total) Then
                                    'Record the last parameters
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(2), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If
                            End If
                        ' CheckSamp follows a closed run. DataReading(1) is the record that broke
                        ' it, TotalSampField(0) is the gap that broke it, and TotalSampField(1) is
                        ' the gap from that record to the new one.
                        Case StateRec.CheckSamp
                            ' Differing gaps treat the pair as an unconfirmed run, as the else
                            ' branch of StartSamp does, but without its test for lone records.
                            If (TotalSampField(0) <> TotalSampField(1)) Then
                                StateMachine = StateRec.ConfirmSamp

                                If (current + 1 = total) Then
                                    SaveFile = File.Open(WdaFile, FileMode.Create)
                                    'Create Header
                                    TotalByte = CreateHeaderWDA(TotalSampField(1), DateTimeField(1), dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0
                                    'Record parameters
                                    totalCount = 0
                                    Array.Clear(dataBuf, 0, dataBuf.Length)

                                    For i As Integer = 1 To 2
                                        totalCount += 1
                                        TotalByte += RecordToFile(DataReading(i), dataBuf)

                                        'write to file
                                        SaveFile.Write(dataBuf, 0, TotalByte)
                                        TotalByte = 0
                                    Next
                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If
                            ElseIf (TotalSampField(0) = TotalSampField(1)) Then
                                ' Equal gaps open a new run at DataReading(1) with that interval.
                                ' The new record is appended here on the last record, or otherwise
                                ' by the append block.
                                StateMachine = StateRec.RepeatSamp

                                SaveFile = File.Open(WdaFile, FileMode.Create)
                                TotalByte = CreateHeaderWDA(TotalSampField(1), DateTimeField(1), dataBuf)
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                totalCount = 0
                                Array.Clear(dataBuf, 0, dataBuf.Length)
                                totalCount += 1
                                TotalByte += RecordToFile(DataReading(1), dataBuf)

                                'write to file
                                SaveFile.Write(dataBuf, 0, TotalByte)
                                TotalByte = 0

                                If (current + 1 = total) Then
                                    totalCount += 1
                                    TotalByte += RecordToFile(DataReading(2), dataBuf)

                                    'write to file
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    TotalByte = 0

                                    TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                                    SaveFile.Write(dataBuf, 0, TotalByte)
                                    Array.Clear(dataBuf, 0, dataBuf.Length)
                                    TotalByte = 0
                                    SaveFile.Close()
                                    SaveFile = Nothing
                                End If
                            End If
                    End Select

                    ' The last record is still pending when its state is StartSamp here: after a lone
                    ' record or a pair whose intervals differ. It goes alone into a file of its own.
                    If (current + 1 = total) AndAlso (current > 0) AndAlso (StateMachine = StateRec.StartSamp) Then
                        ' The current > 0 test above leaves a one-record download to FirstSamp,
                        ' which has already written it.
                        SaveFile = File.Open(WdaFile, FileMode.Create)
                        'Create Header
                        TotalByte = CreateHeaderWDA(0, DateTimeField(2), dataBuf)
                        SaveFile.Write(dataBuf, 0, TotalByte)
                        TotalByte = 0

                        'Record parameters
                        totalCount = 0
                        Array.Clear(dataBuf, 0, dataBuf.Length)
                        totalCount += 1
                        TotalByte += RecordToFile(DataReading(2), dataBuf)

                        'write to file
                        SaveFile.Write(dataBuf, 0, TotalByte)
                        TotalByte = 0

                        If (totalCount = 1) Then
                            totalCount += 1
                            Dim d As Single = Single.NaN
                            For j As Integer = 7 To 27 Step 4
                                Array.ConstrainedCopy(BitConverter.GetBytes(d), 0, DataReading(0), j, 4)
                            Next j

                            TotalByte += RecordToFile(DataReading(0), dataBuf)

                            'write to file
                            SaveFile.Write(dataBuf, 0, TotalByte)
                            TotalByte = 0

                        End If

                        TotalByte = CloseHeaderWDA(totalCount, dataBuf)
                        SaveFile.Write(dataBuf, 0, TotalByte)
                        Array.Clear(dataBuf, 0, dataBuf.Length)
                        TotalByte = 0
                        SaveFile.Close()
                        SaveFile = Nothing
                    End If

                    ' A file still open here is a run in progress. The new record is appended, and
                    ' the closing block is written when the run ends.
                    If (Not IsNothing(SaveFile)) Then
                        totalCount += 1
                        TotalByte += RecordToFile(DataReading(2), dataBuf)

                        'write to file
                        SaveFile.Write(dataBuf, 0, TotalByte)
                        TotalByte = 0

                        Array.Clear(dataBuf, 0, dataBuf.Length)
                    End If

                    ' The windows shift down one slot so that the next pass sees this record as
                    ' the previous one.
                    DayTotalField(0) = DayTotalField(1)
                    TimeTotalField(0) = TimeTotalField(1)

                    TotalSampField(0) = TotalSampField(1)
                    DateTimeField(0) = DateTimeField(1)
                    DateTimeField(1) = DateTimeField(2)
                    Array.Copy(DataReading(1), 0, DataReading(0), 0, 31)
                    Array.Copy(DataReading(2), 0, DataReading(1), 0, 31)
                    recordsLeft -= 1
                    ' recordsLeft counts down across batches and recordsRequested within this
                    ' batch. The inner loop therefore ends with the batch, and the outer Do
                    ' requests the next one.
                    recordsRequested = recordsRequested - 1
                    current += 1

                    ' This is the only way out of the Do, taken after the last record of the final
                    ' batch.
                    If current >= total Then
                        Exit Do
                    End If

                End While
            Loop

            ' By this point the last-record branch of each state has closed its file.
            Return True
        Catch ex As Exception
            ' An open file is closed without its closing block, so a run in progress stays on disk
            ' as written so far.
            If (Not IsNothing(SaveFile)) Then
                SaveFile.Close()
            End If

            strResp = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends CREC00, reads the record count and lets the user save as CSV or WDA. Once CREC00 is
    ''' answered, CREC01 is sent in Finally whether the count and the save succeed, fail or are
    ''' cancelled.
    ''' </summary>
    Private Sub btnSvCsv_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) _
                               Handles btnSvCsv.Click
        Dim strErr As String = ""

        Dim cmds() As Byte, resps() As Byte
        Dim strResp As String = ""
        Dim total_record As UInt32 = 0
        ' A missing channel and a disconnected one both stop here, before any command is sent.
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If (Not mHwConfig.CurrentChannel.Connected) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' CREC00 must be answered with "CREC>OK" before the count is requested.
        cmds = System.Text.Encoding.ASCII.GetBytes("#FFCREC00" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            GoTo RESTORE_TIME
        End If
        resps = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(resps)
        If Not strResp.Contains("CREC>OK") Then
            MessageBox.Show("Save file error!", "Utility")
            GoTo RESTORE_TIME
        End If

        ' From here every way out, including the GoTo jumps out of this Try, runs Finally. Finally
        ' sends CREC01 and hides the progress bar.
        Try
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                GoTo RESTORE_TIME
            End If
            resps = mHwConfig.CurrentChannel.GetByteData()
            strResp = System.Text.Encoding.ASCII.GetString(resps)
            If strResp.Contains("RNUM>") Then
                ' The count follows the five-character "RNUM>" prefix: the next 16 characters go
                ' through ConvValueAsciiToByte, and the first four resulting bytes are read as a
                ' UInt32. If the reply lacks "RNUM>", total_record stays 0 and the dialog still
                ' opens.
                total_record = BitConverter.ToUInt32(ConvValueAsciiToByte(strResp.Substring(5, 16), 16), 0)
                If (total_record = 0) Then
                    MessageBox.Show("Record data is empty", "Utility")
                    GoTo RESTORE_TIME
                End If
            End If

            svRec.Filter = "CSV Files (*.csv)|*.csv|WDA Files (*.wda)|*.wda"
            If (svRec.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' The format comes from the chosen name, tested for ".csv" first, so "a.csv.wda"
                ' goes to SaveFileCSV. A name with neither extension writes nothing and shows no
                ' message.
                If (svRec.FileName.Contains(".csv")) Then
                    If (SaveFileCSV(svRec.FileName, strErr, total_record)) Then
                        MessageBox.Show("Save File Successfully.", "Utility")
                    Else
                        ' A save failure is rethrown, so the Catch shows it with the "Error! "
                        ' prefix and Finally still runs.
                        Throw New Exception(strErr)
                    End If
                ElseIf (svRec.FileName.Contains(".wda")) Then
                    If (SaveFileWDA(svRec.FileName, strErr, total_record)) Then
                        MessageBox.Show("Save File Successfully.", "Utility")
                    Else
                        Throw New Exception(strErr)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error! " & ex.Message, "Utility")
        Finally
            ' CREC01 is sent even after an error, and a failed send still goes on to read a reply.
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFCREC01" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            End If
            resps = mHwConfig.CurrentChannel.GetByteData()
            strResp = System.Text.Encoding.ASCII.GetString(resps)
            If Not strResp.Contains("CREC>OK") Then
                MessageBox.Show("Save file error!", "Utility")
            End If

            ' This resets the cursor, progress bar and status label that the download left set.
            Me.Cursor = Cursors.Default
            progressBar.Visible = False
            tlsLabel.Text = ""
        End Try
' A failed CREC00 jumps here, so CREC01 is not sent on that path.
RESTORE_TIME:
        ' This line is also reached after Finally, where the cursor has already been reset.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' After confirmation, BIC2 is sent, and the record count box is set to 0 only when the reply
    ''' contains "BIC2&gt;EMPTY". Any other reply changes nothing and shows no message.
    ''' </summary>
    Private Sub btnClrRec_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
                                Handles btnClrRec.Click
        Dim cmds() As Byte
        Dim resps() As Byte
        Dim strResp As String = ""
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If (Not mHwConfig.CurrentChannel.Connected) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If (System.Windows.Forms.MessageBox.Show("Do you want to clear all records?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then
            setWaitCursor()
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFBIC2" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            resps = mHwConfig.CurrentChannel.GetByteData()
            strResp = System.Text.Encoding.ASCII.GetString(resps)
            If strResp.Contains("BIC2>EMPTY") Then
                txtNumRec.Text = "0"
                MessageBox.Show("Clear all records successful", "Utility")
            End If
            setDefaultCursor()
        End If
    End Sub

    ''' <summary>
    ''' LGNM gives the entry count, LOGM sets the read index, and RLOG is repeated, with each reply
    ''' appended to txtLogger, until the device answers "RLOG&gt;ERROR". The text can then be saved
    ''' to a file.
    ''' </summary>
    Private Sub btnRdLog_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) _
                               Handles btnRdLog.Click

        Dim i As Integer
        Dim cmds() As Byte
        Dim resps() As Byte
        Dim strResp As String = ""
        txtLogger.Text = ""
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If (Not mHwConfig.CurrentChannel.Connected) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        cmds = System.Text.Encoding.ASCII.GetBytes("#FFLGNM" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
            Me.Cursor = Cursors.Default
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        resps = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(resps)

        If strResp.Contains("LGNM>") Then
            ' The count is parsed as for RNUM: 16 characters after the five-character prefix, with
            ' the first four resulting bytes read as a UInt32. A zero count stops here, while a
            ' reply without "LGNM>" goes on.
            If BitConverter.ToUInt32(ConvValueAsciiToByte(strResp.Substring(5, 16), 16), 0) = 0 Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Logger state is empty", "Utility")
                Exit Sub
            End If
        End If

        ' The index argument is built as in SaveFileWDA's BINM command, from
        ' BitConverter.GetBytes(0) passed through ConvByteToAscii.
        cmds = BitConverter.GetBytes(0)
        strResp = ConvByteToAscii(cmds)

        cmds = System.Text.Encoding.ASCII.GetBytes("#FFLOGM" + strResp + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
            Me.Cursor = Cursors.Default
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If

        resps = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(resps)
        If strResp.Contains("LOGM>ERROR") Then
            Me.Cursor = Cursors.Default
            MessageBox.Show("Index of logger state is error", "Utility")
            Exit Sub
        End If

        ' With Step 0, i never changes, so this loop repeats until the Exit For on "RLOG>ERROR" or
        ' the Exit Sub on a failed send.
        For i = 0 To 1 Step 0
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFRLOG" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                Me.Cursor = Cursors.Default
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            resps = mHwConfig.CurrentChannel.GetByteData()
            strResp = System.Text.Encoding.ASCII.GetString(resps)
            If (strResp.Contains("RLOG>ERROR")) Then
                Exit For
            Else
                txtLogger.Text &= vbNewLine
                ' Substring(5) drops the five-character reply prefix. Each entry is preceded by a
                ' line break, so the text begins with an empty line.
                txtLogger.Text &= strResp.Substring(5)
                ' Moving the caret to the end and scrolling keeps the newest entry visible while
                ' reading.
                txtLogger.SelectionStart = Len(txtLogger.Text) 'cue the end of text
                txtLogger.ScrollToCaret()
            End If
        Next
        If (System.Windows.Forms.MessageBox.Show("Read logger state complete. Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then

            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If (svRec.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    Dim sw As StreamWriter
                    ' Passing False for append makes the writer replace an existing file rather
                    ' than add to it.
                    sw = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    sw.Write(txtLogger.Text)
                    sw.Close()
                    MessageBox.Show("Save file completely", "Utility")
                End If
            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, "Utility")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' After confirmation, LOC2 is sent, and txtLogger is cleared only when the reply contains
    ''' "LOC2&gt;EMPTY". Any other reply changes nothing and shows no message.
    ''' </summary>
    Private Sub btnClrLog_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
                                Handles btnClrLog.Click
        Dim cmds() As Byte
        Dim resps() As Byte
        Dim strResp As String = ""
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If (Not mHwConfig.CurrentChannel.Connected) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If (System.Windows.Forms.MessageBox.Show("Do you want to clear all logger state?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then
            cmds = System.Text.Encoding.ASCII.GetBytes("#FFLOC2" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If Not mHwConfig.CurrentChannel.SendMessage(cmds) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            resps = mHwConfig.CurrentChannel.GetByteData()
            strResp = System.Text.Encoding.ASCII.GetString(resps)
            If strResp.Contains("LOC2>EMPTY") Then
                txtLogger.Text = ""
                MessageBox.Show("Clear all logger state successful", "Utility")
            End If
        End If
    End Sub
End Class
