' Downloads recorded samples from the device on the current channel and writes them as .wda binary
' files. It also reads, saves or clears the device's records and logger-state text. SaveFileWDA
' sets the device's read index, then fetches fixed 31-byte records straight from the serial port
' in chunks of up to 32768 records. Each record passes through a small state machine that splits
' the stream into one file per run of equal sample intervals. Each file is a header from
' CreateHeaderWDA, then records packed by RecordToFile according to the form's channel checkboxes
' and radio buttons, then a trailer from CloseHeaderWDA carrying the record count. The click
' handlers check that the channel is connected, send ASCII commands made of "#FF", a code and a
' carriage return, and look for marker text in the reply.
Imports System.IO
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Packs one 31-byte device record into bytDst from index 0 and returns how many bytes it used;
    ''' callers write exactly that many. Bytes 0 to 6 of vByte are the timestamp and are skipped.
    ''' Six 4-byte values follow, at offsets 7, 11, 15 and 19 for analog 0 to 3 and at 23 and 27 for
    ''' digital 0 and 1. Only channels whose checkbox is set are copied, so the result is 0 to 24
    ''' bytes: four analog values plus two counters is 16 + 8.
    ''' </summary>
    Private Function RecordToFile(ByVal vByte() As Byte, ByRef bytDst() As Byte) As Integer
        Dim intDstSz, intVByteIdx As Integer
        Dim v As Integer, bytDI As Byte
        ' Analog Input
        intDstSz = 0
        ' Offset 7 is the first value after the timestamp. The index advances by 4 for every
        ' channel, copied or not, so each offset stays tied to its channel.
        intVByteIdx = 7
        For v = 0 To 3
            If chkAiCtrls(v).Checked = True Then
                Array.ConstrainedCopy(vByte, intVByteIdx, bytDst, intDstSz, 4)
                intDstSz += 4
            End If
            intVByteIdx += 4
        Next v

        ' Digital Input Counter and Status
        bytDI = &H0
        ' A checked digital channel is written either as its raw 4 bytes (counter) or as one bit
        ' (status). If neither radio button is checked, the channel adds nothing.
        For v = 0 To 1
            If chkDiCtrls(v).Checked = True Then
                If radDiCounters(v).Checked = True Then
                    Array.ConstrainedCopy(vByte, intVByteIdx, bytDst, intDstSz, 4)
                    intDstSz += 4
                ElseIf radDiStatuses(v).Checked = True Then
                    ' Each status input adds one bit to the same byte, bit 0 for input 0 and bit 1
                    ' for input 1, so the first status input clears that byte of bytDst, which
                    ' still holds the previous record. The byte is counted in the returned size
                    ' after the last status input.
                    If bytDI = 0 Then bytDst(intDstSz) = 0
                    ' The bit is 1 for any non-zero value, NaN included, and 0 only for exactly
                    ' zero. bytDI counts the status inputs already packed, so a lone status input
                    ' on channel 1 lands in bit 0. Example: both inputs as status, input 0 at 0.0
                    ' and input 1 at 2.5, give the byte 2.
                    If (BitConverter.ToSingle(vByte, intVByteIdx) = 0.0F) Then
                        bytDst(intDstSz) += 0 << bytDI
                    Else
                        bytDst(intDstSz) += 1 << bytDI
                    End If
                    bytDI += 1
                    ' The packed byte is closed on channel 1, or on channel 0 when channel 1 will
                    ' not add a status bit. Either way, one or two status inputs take exactly one
                    ' byte.
                    If (v = 1) OrElse Not (chkDiCtrls(1).Checked = True AndAlso radDiStatuses(1).Checked = True) Then
                        intDstSz += 1
                    End If
                End If
            End If
            ' Advances past the digital value even when it is not written, keeping to the fixed
            ' record layout.
            intVByteIdx += 4
        Next

        Return intDstSz
    End Function

    ''' <summary>
    ''' Builds the 6-byte trailer that ends every .wda file after its records: the record count as a
    ''' 4-byte integer in BitConverter's byte order, then the marker bytes &amp;HAA and &amp;H55.
    ''' Returns 6, which the caller uses as the write length.
    ''' </summary>
    Private Function CloseHeaderWDA(ByVal numRec As Integer, ByRef bytDst() As Byte) As Integer
        Dim intDstSz As Integer

        ' Number of Record
        intDstSz = 0
        Array.ConstrainedCopy(BitConverter.GetBytes(numRec), 0, bytDst, intDstSz, 4)
        intDstSz += 4

        ' Read End of Header to File
        Array.ConstrainedCopy(New Byte() {&HAA, &H55}, 0, bytDst, intDstSz, 2)
        intDstSz += 2

        Return intDstSz
    End Function

    ''' <summary>
    ''' Returns 1 for a Gregorian leap year and 0 otherwise, as an Integer so callers can add it
    ''' straight to a day count. Years not divisible by 4 match no branch and keep result's default
    ''' of 0. Examples: 2000 gives 1, 1900 gives 0, 2024 gives 1 and 2023 gives 0.
    ''' </summary>
    Private Function isLeapYear(ByVal year As Integer) As Integer
        Dim result As Integer

        If (year Mod 400 = 0) Then
            result = 1
        ElseIf (year Mod 100 = 0) Then
            result = 0
        ElseIf (year Mod 4 = 0) Then
            result = 1
        End If

        Return result
    End Function

    ''' <summary>
    ''' Downloads total records and writes them to FileName. Each time the interval between samples
    ''' changes, writing moves on to a further file whose name has _1, _2 and so on inserted before
    ''' .wda. Returns True on success. On any failure, including a device error reply or a download
    ''' timeout, it closes the open file, puts the message in strResp and returns False. The bulk
    ''' read goes through the serial port of a bcChannelUSB, so the current channel must be of that
    ''' type, or the cast throws into the Catch.
    ''' </summary>
    Private Function SaveFileWDA(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        Dim fStream As FileStream = Nothing
        Try
            ' bytFile is one reusable scratch buffer. Each header, packed record or trailer is
            ' built at its start and written with the length its builder returns, which is why
            ' numBufByte goes back to 0 after every write.
            Dim bytFile(511), bytFreq(255), bytResp() As Byte
            Dim strResponse, strFileName As String
            Dim bytNoR(3) As Byte
            Dim numBufByte, numRec As Integer
            Dim stateRecord As StateRec
            Dim dtAllRec(2) As DateTime
            Dim sampleGapSecs(1) As Integer
            ' Days of a non-leap year before each month, indexed by month - 1; a leap day is added
            ' separately from March on.
            Dim daysBeforeMonth() As Integer = {0, 31, 59, 90, 120, 151, 181, 212, 243, 273, 304, 334}
            ' A -1 in slot 0 means no previous record has been seen yet, which gives the first
            ' sample a gap of 0. Slot 0 holds the previous record's value and slot 1 the current
            ' one.
            Dim daysSince2012() As Integer = {-1, 0}
            Dim secondOfDay() As Integer = {-1, 0}
            Dim ChnData()() As Byte = {New Byte(30) {}, New Byte(30) {}, New Byte(30) {}}
            Dim sngValue As Single
            Dim index As Integer = 0

            strFileName = FileName
            ' The state starts at FirstSamp for the first record of the whole download and carries
            ' over from one chunk to the next.
            stateRecord = StateRec.FirstSamp
            progressBar.Value = 0
            progressBar.Visible = True
            ' Sends index 0 with BINM so the device starts reading at its first record;
            ' ConvByteToAscii gives the index in its text form.
            bytNoR = BitConverter.GetBytes(0)
            strResponse = ConvByteToAscii(bytNoR)
            bytResp = System.Text.Encoding.ASCII.GetBytes("#FFBINM" & strResponse & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(bytResp) Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If

            bytResp = mHwConfig.CurrentChannel.GetByteData()
            strResponse = System.Text.Encoding.ASCII.GetString(bytResp)

            ' Only an explicit BINM>ERROR reply stops the download here; any other reply is
            ' accepted.
            If strResponse.Contains("BINM>ERROR") Then
                Throw New Exception("Unable to set index")
            End If
            Dim num2Read As Integer
            Dim numSaveRec As UInteger
            Dim totalByte, downloadedBytes As Integer
            numSaveRec = 0
            ' Every record is 31 bytes, so totalByte is the size of the whole download, used for
            ' the progress bar: 1000 records give 31000 bytes.
            totalByte = total * 31
            downloadedBytes = 0

            num2Read = total
            While (True)
                Dim num2Save As Integer

                ' One RRE2 request asks for at most 32768 records, sent as four hex digits: 32768
                ' becomes 8000 and 1000 becomes 03E8. A download of 70000 records takes three
                ' requests: 32768, 32768 and 4464.
                If (num2Read > 32768) Then
                    num2Save = 32768
                Else
                    num2Save = num2Read
                End If

                strResponse = num2Save.ToString("X4")
                bytResp = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" & strResponse & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000

                Dim numBufByte1 As Integer
                numBufByte1 = num2Save * 31
                Dim isReadMore As Boolean = True

                Dim numByteRead As Integer = 0

                ' The bulk read bypasses SendMessage and uses the port directly. Bytes already
                ' waiting in the receive buffer are discarded first, or they would be taken as the
                ' start of the record data.
                Dim curCH As bcChannelUSB = CType(mHwConfig.CurrentChannel, bcChannelUSB)
                If (curCH.COMPort.BytesToRead > 0) Then
                    curCH.COMPort.ReadExisting()
                End If
                curCH.COMPort.Write(bytResp, 0, bytResp.Length)
                ReDim bytResp(numBufByte1)
                Dim numByteAvailable As Integer
                ' Loops until exactly numBufByte1 bytes have arrived, and throws when no byte
                ' arrives within 1000 ms. The buffer holds one spare byte.
                Dim lastDataTime As DateTime = DateTime.Now
                While (isReadMore = True)
                    numByteAvailable = curCH.COMPort.BytesToRead
                    ' Reads whatever has arrived and appends it at numByteRead, so the chunk
                    ' builds up in order in bytResp.
                    numByteAvailable = curCH.COMPort.Read(bytResp, numByteRead, numByteAvailable)
                    If numByteAvailable > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If
                    numByteRead += numByteAvailable
                    downloadedBytes += numByteAvailable
                    ' The bar is scaled to the whole download, not to the chunk: with Maximum 100,
                    ' 15500 of 31000 bytes shows 50. Refresh repaints the form because this loop
                    ' runs on the UI thread, called from the button handler.
                    progressBar.Value = CInt((downloadedBytes * progressBar.Maximum) / totalByte)

                    tlsLabel.Text = "Download " & downloadedBytes.ToString & " of " & totalByte.ToString & " Bytes"
                    Me.Refresh()

                    ' The loop ends only on the exact byte count, so a chunk is parsed only after
                    ' all num2Save * 31 bytes are in.
                    If (numByteRead = numBufByte1) Then
                        isReadMore = False
                    End If
                End While

                ' Parses the chunk 31 bytes at a time; num2Save counts the records of this chunk
                ' still to handle.
                Dim indexStartbuf As Integer = 0
                While (num2Save > 0)
                    Dim recYear As UShort = 0
                    Dim recMonth As Byte = 0
                    Dim recDay As Byte = 0
                    Dim recHour As Byte = 0
                    Dim recMinute As Byte = 0
                    Dim recSecond As Byte = 0
                    Dim isLP As Byte = 0

                    ' The record goes into the current slot of the window, while ChnData(1) and
                    ' ChnData(0) still hold the two earlier records.
                    Array.Copy(bytResp, indexStartbuf, ChnData(2), 0, 31)
                    indexStartbuf += 31

                    ' Timestamp layout: the year as a 2-byte unsigned integer at offset 0, then
                    ' month, day, hour, minute and second as single bytes at offsets 2 to 6. New
                    ' DateTime throws on an invalid date, which ends the download through the
                    ' Catch.
                    recYear = BitConverter.ToUInt16(ChnData(2), 0)
                    recMonth = ChnData(2)(2)
                    recDay = ChnData(2)(3)
                    recHour = ChnData(2)(4)
                    recMinute = ChnData(2)(5)
                    recSecond = ChnData(2)(6)
                    dtAllRec(2) = New DateTime(recYear, recMonth, recDay, recHour, recMinute, recSecond)

                    ' Seconds since midnight: 13:05:20 gives 13 * 3600 + 5 * 60 + 20 = 47120.
                    secondOfDay(1) = (recHour * 3600) + (recMinute * 60) + recSecond
                    isLP = CByte(isLeapYear(CInt(recYear)))

                    ' Day number counted from 2012, with 1 January 2012 as day 1. It adds the
                    ' whole years from 2012, the days of earlier months, a leap day from March in
                    ' a leap year, and the day of the month. Example for 5 March 2013: 366 for
                    ' 2012, plus 59 for January and February, plus 0 because 2013 is not a leap
                    ' year, plus 5, gives 430. Only the difference between successive values is
                    ' used.
                    daysSince2012(1) = 0
                    For i = 2012 To CInt(recYear) - 1 Step 1
                        If ((isLeapYear(i) = 1)) Then
                            daysSince2012(1) += 366
                        Else
                            daysSince2012(1) += 365
                        End If
                    Next
                    ' recMonth is 1 to 12 here, because New DateTime above would have thrown
                    ' otherwise, so the index stays in range.
                    daysSince2012(1) += daysBeforeMonth(recMonth - 1)
                    If (recMonth >= 3) Then
                        daysSince2012(1) += isLP
                    End If
                    daysSince2012(1) += recDay

                    ' sampleGapSecs(1) becomes the seconds since the previous sample. On the same
                    ' day it is the plain difference. On the next day it wraps past midnight:
                    ' previous 86000 and current 400 give 86400 - 86000 + 400 = 800. Any larger
                    ' gap is capped at 86400, and the very first sample gets 0.
                    If (daysSince2012(0) <> -1) Then
                        If ((daysSince2012(1) - daysSince2012(0)) = 0) Then
                            sampleGapSecs(1) = secondOfDay(1) - secondOfDay(0)
                        ElseIf ((daysSince2012(1) - daysSince2012(0)) = 1) Then
                            sampleGapSecs(1) = 86400 - secondOfDay(0) + secondOfDay(1)
                        Else
                            sampleGapSecs(1) = 86400
                        End If
                    Else
                        sampleGapSecs(1) = 0
                    End If


                    ' Samples pass through a three-record window: ChnData(0) is two back,
                    ' ChnData(1) the previous and ChnData(2) the current, with dtAllRec and
                    ' sampleGapSecs shifted alongside. Each run of equal intervals goes to its own
                    ' file, whose header gets the run's interval and the time of its first record.
                    ' Any state that sees the last record (numRec + 1 = total) writes out what is
                    ' still pending, because the loop ends right after it; a last record left in
                    ' StartSamp is written after the Select.
                    Select Case stateRecord
                        ' The first record only starts the window. When it is also the only
                        ' record, it goes into a file of its own with interval 0.
                        Case StateRec.FirstSamp
                            ' set stateRecord
                            stateRecord = StateRec.StartSamp
                            ' check last column
                            If ((numRec + 1) = total) Then
                                fStream = File.Open(strFileName, IO.FileMode.Create)
                                ' Interval 0 in the header marks a file holding a single real
                                ' record; its start time is that record's.
                                numBufByte = CreateHeaderWDA(0, dtAllRec(2), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                numSaveRec = 0
                                Array.Clear(bytFile, 0, bytFile.Length)
                                ' add the record 
                                numSaveRec += 1
                                numBufByte += RecordToFile(ChnData(2), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                ' Add Empty Record
                                If (numSaveRec = 1) Then
                                    numSaveRec += 1
                                    sngValue = Single.NaN
                                    For i = 7 To 27 Step 4
                                        Array.ConstrainedCopy(BitConverter.GetBytes(sngValue), 0, ChnData(0), i, 4)
                                    Next
                                    numBufByte += RecordToFile(ChnData(0), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0
                                End If

                                numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                Array.Clear(bytFile, 0, bytFile.Length)
                                numBufByte = 0
                                ' Dispose stream
                                fStream.Close()
                                fStream = Nothing
                            End If
                        ' The previous record, ChnData(1), is waiting for a partner, and
                        ' sampleGapSecs(1) is its gap to the current record. A gap over one hour,
                        ' under 65535 seconds and not a whole number of hours is not taken as a
                        ' sample interval. In that case the previous record is written alone, the
                        ' file name advances, and the current record is tried as the start of a
                        ' new run. Any other gap makes the pair a candidate run, which the next
                        ' record settles in ConfirmSamp.
                        Case StateRec.StartSamp
                            ' set stateRecord
                            sampleGapSecs(0) = 0
                            ' Examples: 5400 (one and a half hours) splits. 600 and 7200 do not,
                            ' and neither does 86400, because it is not under 65535.
                            If ((sampleGapSecs(1) > 3600) AndAlso (sampleGapSecs(1) < 65535) AndAlso (sampleGapSecs(1) Mod 3600 <> 0)) Then
                                fStream = File.Open(strFileName, IO.FileMode.Create)
                                ' The header takes the previous record's time, because that record
                                ' is the one being written.
                                numBufByte = CreateHeaderWDA(0, dtAllRec(1), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                numSaveRec = 0
                                Array.Clear(bytFile, 0, bytFile.Length)
                                ' add the record 
                                numSaveRec += 1
                                numBufByte += RecordToFile(ChnData(1), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                If (numSaveRec = 1) Then
                                    ' Add Empty Record
                                    numSaveRec += 1
                                    sngValue = Single.NaN
                                    For i = 7 To 27 Step 4
                                        Array.ConstrainedCopy(BitConverter.GetBytes(sngValue), 0, ChnData(0), i, 4)
                                    Next
                                    numBufByte += RecordToFile(ChnData(0), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0
                                End If

                                numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                Array.Clear(bytFile, 0, bytFile.Length)
                                numBufByte = 0
                                ' Dispose stream
                                fStream.Close()
                                fStream = Nothing


                                index += 1
                                ' The new name inserts _ and the counter before .wda: for log.wda,
                                ' index 1 gives log_1.wda. The caller only passes names containing
                                ' .wda, which IndexOf needs here.
                                strFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & index)
                            Else
                                stateRecord = StateRec.ConfirmSamp

                                ' When the pair ends the download, it is written at once as a
                                ' two-record file, with the pair's gap as interval and the
                                ' previous record's time as start.
                                If ((numRec + 1) = total) Then

                                    fStream = File.Open(strFileName, IO.FileMode.Create)
                                    numBufByte = CreateHeaderWDA(sampleGapSecs(1), dtAllRec(1), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    numSaveRec = 0
                                    Array.Clear(bytFile, 0, bytFile.Length)

                                    ' add the start round 2-3
                                    'Round 3
                                    For i = 1 To 2 Step 1
                                        numSaveRec += 1
                                        numBufByte += RecordToFile(ChnData(i), bytFile)
                                        fStream.Write(bytFile, 0, numBufByte)
                                        numBufByte = 0
                                    Next

                                    ' Add header index in last column
                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0
                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            End If
                        ' sampleGapSecs(0) is the gap between ChnData(0) and ChnData(1), and
                        ' sampleGapSecs(1) the gap from ChnData(1) to the current record. Unequal
                        ' gaps end the candidate: the two earlier records become a two-record file
                        ' with the first gap as interval, and the current record becomes the next
                        ' StartSamp candidate. Equal gaps open a run file that stays open in
                        ' RepeatSamp. Example: gaps of 60 then 60 start a run; 60 then 120 write a
                        ' pair and restart at the current record.
                        Case StateRec.ConfirmSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                ' set stateRecord
                                stateRecord = StateRec.StartSamp
                                ' write Header 
                                fStream = File.Open(strFileName, IO.FileMode.Create)
                                ' The run starts at ChnData(0), so its time dtAllRec(0) goes into
                                ' the header with the first gap as interval.
                                numBufByte = CreateHeaderWDA(sampleGapSecs(0), dtAllRec(0), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                numSaveRec = 0
                                Array.Clear(bytFile, 0, bytFile.Length)

                                ' add the start round 1-2
                                'Round 1
                                For i = 0 To 1 Step 1
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(i), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0
                                Next

                                ' Add header index in last column
                                numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                Array.Clear(bytFile, 0, bytFile.Length)
                                numBufByte = 0
                                ' Dispose stream
                                fStream.Close()
                                fStream = Nothing

                                index += 1
                                strFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & index)
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                ' set stateRecord
                                stateRecord = StateRec.RepeatSamp
                                ' write Header 
                                fStream = File.Open(strFileName, IO.FileMode.Create)
                                ' The run file stays open after this branch unless the download
                                ' ends here. The current record is then appended by the block
                                ' after the Select, which writes whenever fStream is still set.
                                numBufByte = CreateHeaderWDA(sampleGapSecs(0), dtAllRec(0), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                numSaveRec = 0
                                Array.Clear(bytFile, 0, bytFile.Length)

                                ' add the start round 1-2
                                'Round 1
                                For i = 0 To 1 Step 1
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(i), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0
                                Next

                                ' When the download ends on the third record of a run, that record
                                ' is added and the file closed here, so the append after the
                                ' Select does not run.
                                If ((numRec + 1) = total) Then
                                    'add the last
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(2), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    ' Add header index in last column
                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0
                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            End If
                        ' The run file is open. A gap equal to the run's interval extends it, and
                        ' the current record is appended after the Select. A different gap closes
                        ' the file with its trailer, advances the file name and leaves the current
                        ' record pending for CheckSamp. Example: gaps of 60, 60, 60 and 300 put
                        ' the first four records into one file with interval 60 and hold back the
                        ' fifth.
                        Case StateRec.RepeatSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                ' set stateRecord
                                stateRecord = StateRec.CheckSamp

                                ' write Header index
                                numBufByte += CloseHeaderWDA(numSaveRec, bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                Array.Clear(bytFile, 0, bytFile.Length)
                                numBufByte = 0
                                ' Dispose stream
                                fStream.Close()
                                fStream = Nothing

                                index += 1
                                strFileName = FileName.Insert(FileName.IndexOf(".wda"), "_" & index)

                                ' If the record that broke the run is also the last one, it is
                                ' written alone with interval 0 and a NaN filler.
                                If ((numRec + 1) = total) Then

                                    ' write Header 
                                    fStream = File.Open(strFileName, IO.FileMode.Create)
                                    numBufByte = CreateHeaderWDA(0, dtAllRec(2), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    numSaveRec = 0
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    ' add the record 
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(2), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    ' Add Empty Record
                                    If (numSaveRec = 1) Then
                                        numSaveRec += 1
                                        sngValue = Single.NaN
                                        For i = 7 To 27 Step 4
                                            Array.ConstrainedCopy(BitConverter.GetBytes(sngValue), 0, ChnData(0), i, 4)
                                        Next
                                        numBufByte += RecordToFile(ChnData(0), bytFile)
                                        fStream.Write(bytFile, 0, numBufByte)
                                        numBufByte = 0
                                    End If

                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0
                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                ' On the last record the run is finished here: the record is
                                ' appended, the trailer written and fStream cleared.
                                If ((numRec + 1) = total) Then
                                    'add the last
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(2), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    ' Add header index in last column
                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0

                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            End If
                        ' ChnData(1) is the record that broke the previous run and is not yet
                        ' written. sampleGapSecs(0) is the gap that broke the run, and
                        ' sampleGapSecs(1) the gap to the current record. If they differ, the
                        ' pending and current records continue as a fresh pair in ConfirmSamp. If
                        ' they match, they open a new run with that interval, starting at the
                        ' pending record, and the current record is appended after the Select.
                        ' Example: a run at 60 broken by 300, then another 300, opens a run at
                        ' 300.
                        Case StateRec.CheckSamp
                            If (sampleGapSecs(0) <> sampleGapSecs(1)) Then
                                ' set stateRecord
                                stateRecord = StateRec.ConfirmSamp
                                If ((numRec + 1) = total) Then
                                    fStream = File.Open(strFileName, IO.FileMode.Create)
                                    ' Header for a final pair: the gap between the two records as
                                    ' interval and the pending record's time as start.
                                    numBufByte = CreateHeaderWDA(sampleGapSecs(1), dtAllRec(1), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    numSaveRec = 0
                                    Array.Clear(bytFile, 0, bytFile.Length)

                                    ' add the start round 2-3
                                    'Round 3
                                    For i = 1 To 2 Step 1
                                        numSaveRec += 1
                                        numBufByte += RecordToFile(ChnData(i), bytFile)
                                        fStream.Write(bytFile, 0, numBufByte)
                                        numBufByte = 0
                                    Next

                                    ' Add header index in last column
                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0
                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            ElseIf (sampleGapSecs(0) = sampleGapSecs(1)) Then
                                ' set stateRecord
                                stateRecord = StateRec.RepeatSamp
                                fStream = File.Open(strFileName, IO.FileMode.Create)
                                ' The new run starts at the pending record, so its time and the
                                ' shared gap go into the header.
                                numBufByte = CreateHeaderWDA(sampleGapSecs(1), dtAllRec(1), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                numSaveRec = 0
                                Array.Clear(bytFile, 0, bytFile.Length)

                                ' add the start round 2-3
                                'Round 2
                                numSaveRec += 1
                                numBufByte += RecordToFile(ChnData(1), bytFile)
                                fStream.Write(bytFile, 0, numBufByte)
                                numBufByte = 0

                                ' As in RepeatSamp, the last record is appended and the file
                                ' closed here, so the append after the Select does not run.
                                If ((numRec + 1) = total) Then
                                    'add the last
                                    numSaveRec += 1
                                    numBufByte += RecordToFile(ChnData(2), bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    numBufByte = 0

                                    ' Add header index in last column
                                    numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                                    fStream.Write(bytFile, 0, numBufByte)
                                    Array.Clear(bytFile, 0, bytFile.Length)
                                    numBufByte = 0
                                    ' Dispose stream
                                    fStream.Close()
                                    fStream = Nothing
                                End If
                            End If
                    End Select

                    ' The last record is still pending when its state is StartSamp here: after a lone
                    ' record or a pair whose intervals differ. It goes alone into a file of its own.
                    If ((numRec + 1) = total) AndAlso (numRec > 0) AndAlso (stateRecord = StateRec.StartSamp) Then

                        ' write Header 
                        fStream = File.Open(strFileName, IO.FileMode.Create)
                        numBufByte = CreateHeaderWDA(0, dtAllRec(2), bytFile)
                        fStream.Write(bytFile, 0, numBufByte)
                        numBufByte = 0

                        numSaveRec = 0
                        Array.Clear(bytFile, 0, bytFile.Length)
                        ' add the record 
                        numSaveRec += 1
                        numBufByte += RecordToFile(ChnData(2), bytFile)
                        fStream.Write(bytFile, 0, numBufByte)
                        numBufByte = 0

                        ' Add Empty Record
                        If (numSaveRec = 1) Then
                            numSaveRec += 1
                            sngValue = Single.NaN
                            For i = 7 To 27 Step 4
                                Array.ConstrainedCopy(BitConverter.GetBytes(sngValue), 0, ChnData(0), i, 4)
                            Next
                            numBufByte += RecordToFile(ChnData(0), bytFile)
                            fStream.Write(bytFile, 0, numBufByte)
                            numBufByte = 0
                        End If

                        numBufByte = CloseHeaderWDA(numSaveRec, bytFile)
                        fStream.Write(bytFile, 0, numBufByte)
                        Array.Clear(bytFile, 0, bytFile.Length)
                        numBufByte = 0
                        ' Dispose stream
                        fStream.Close()
                        fStream = Nothing
                    End If

                    ' Stream is disposed so that stop record
                    If (Not IsNothing(fStream)) Then
                        ' An open stream here means a run file is in progress, so the current
                        ' record joins it. Every branch that closes a file sets fStream to
                        ' Nothing, so no record is written twice.
                        numSaveRec += 1
                        numBufByte += RecordToFile(ChnData(2), bytFile)
                        fStream.Write(bytFile, 0, numBufByte)
                        numBufByte = 0
                        Array.Clear(bytFile, 0, bytFile.Length)
                    End If

                    ' Shifts the window by one: current values become previous and previous become
                    ' two back. ChnData is moved by content into its three fixed arrays, and
                    ' copying from slot 0 upward keeps each copy from overwriting data still to be
                    ' moved.
                    daysSince2012(0) = daysSince2012(1)
                    secondOfDay(0) = secondOfDay(1)
                    sampleGapSecs(0) = sampleGapSecs(1)
                    dtAllRec(0) = dtAllRec(1)
                    dtAllRec(1) = dtAllRec(2)
                    Array.Copy(ChnData(1), 0, ChnData(0), 0, 31)
                    Array.Copy(ChnData(2), 0, ChnData(1), 0, 31)

                    ' numRec counts records across all chunks, and numRec + 1 = total is how the
                    ' Select recognises the last record.
                    num2Read -= 1
                    num2Save -= 1
                    numRec += 1

                    ' Leaving at total makes both loops end together, so True is returned only
                    ' after every record has been handled.
                    If (numRec >= total) Then
                        Exit While
                    End If

                End While
                ' When the chunk runs out before total is reached, the outer loop requests the
                ' next chunk.
                If (numRec >= total) Then
                    Exit While
                End If
            End While
            Return True
        Catch ex As Exception
            ' A file still open, such as a run in progress, is closed without a trailer so the
            ' handle is released.
            If (Not IsNothing(fStream)) Then
                fStream.Close()
            End If
            strResp = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves all device records to a file the user picks, as CSV or .wda. It first asks the device
    ''' for the record count with RNUM. The count is parsed from the 16 characters after the
    ''' 5-character RNUM&gt; prefix, and a count of 0 stops here. A failure in either saver comes
    ''' back as False with a message, which is rethrown so one handler shows it.
    ''' </summary>
    Private Sub btnSvCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCsv.Click
        Dim strData As String = ""

        If (mHwConfig.CurrentChannel Is Nothing) Then
            MsgBox("USB Port is disconnected")
            Return
        Else
            If (mHwConfig.CurrentChannel.Connected = False) Then
                MsgBox("USB Port is disconnected")
                Return
            End If
        End If

        ' Get Sampling Index
        Dim bytCmd(), bytResp(), bytData() As Byte
        Dim strResp As String
        Dim maxIndex As UInt32

        bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        bytData = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(bytData)
        If (strResp.Contains("RNUM>")) Then
            bytResp = ConvValueAsciiToByte(strResp.Substring(5, 16), 16)
            maxIndex = BitConverter.ToUInt32(bytResp, 0)
            If (maxIndex = 0) Then
                MsgBox("Record data is empty")
                Return
            End If
        End If
        ' --- end of get sample index ---

        ' --- Save Record ---

        Me.Cursor = Cursors.WaitCursor
        Try
            svRec.Filter = "CSV Files (*.csv)|*.csv|WDA Files (*.wda)|*.wda"
            If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The format is picked by whether the chosen name contains .csv or .wda, tested in
                ' that order; a name with neither saves nothing.
                If (svRec.FileName.Contains(".csv")) Then
                    If (SaveFileCSV(svRec.FileName, strData, CInt(maxIndex))) Then
                        MsgBox("Save File Successfully.")
                    Else
                        ' Rethrowing passes the saver's message to the Catch below, which shows it
                        ' with the Error! prefix.
                        Throw New Exception(strData)
                    End If
                ElseIf (svRec.FileName.Contains(".wda")) Then
                    If (SaveFileWDA(svRec.FileName, strData, CInt(maxIndex))) Then
                        MsgBox("Save File Successfully.")
                    Else
                        Throw New Exception(strData)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error! " & ex.Message)
        Finally
            ' Runs on success, failure or cancel, and restores the cursor, progress bar and status
            ' text that the savers changed.
            Me.Cursor = Cursors.Default
            progressBar.Visible = False
            tlsLabel.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' After a connection check and the user's confirmation, sends BIC2 to erase the device's
    ''' records. Only a BIC2&gt;EMPTY reply resets the record counter box and reports success; any
    ''' other reply shows nothing.
    ''' </summary>
    Private Sub btnClrRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrRec.Click
        Dim bytCmd(), bytResp() As Byte
        Dim strResp As String

        If (mHwConfig.CurrentChannel Is Nothing) Then
            MsgBox("USB Port is disconnected")
            Return
        Else
            If (mHwConfig.CurrentChannel.Connected = False) Then
                MsgBox("USB Port is disconnected")
                Return
            End If
        End If

        If (MsgBox("Do you want to clear all records?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes) Then
            Exit Sub
        End If

        bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFBIC2" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        bytResp = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(bytResp)
        If (strResp.Contains("BIC2>EMPTY")) Then
            txtNumRec.Text = 0
            MsgBox("Clear all records successful")
        End If
    End Sub

    ''' <summary>
    ''' Reads the device's logger-state text into txtLogger and offers to save it. LGNM gives the
    ''' entry count, used only to stop when it is 0. LOGM with index 0 then sets the read position
    ''' to the start, and RLOG is sent repeatedly, each reply adding one line.
    ''' </summary>
    Private Sub btnRdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdLog.Click
        Dim strTmp As String
        Dim bytCmd(), bytResp() As Byte
        Dim maxIndex As UInt32
        txtLogger.Text = ""
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MsgBox("USB Port is disconnected")
            Return
        Else
            If (mHwConfig.CurrentChannel.Connected = False) Then
                MsgBox("USB Port is disconnected")
                Return
            End If
        End If

        ' Get logger state index
        bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFLGNM" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        bytResp = mHwConfig.CurrentChannel.GetByteData()
        strTmp = System.Text.Encoding.ASCII.GetString(bytResp)
        If (strTmp.Contains("LGNM>")) Then
            ' Same 16-character count field after a 5-character prefix as the RNUM reply.
            maxIndex = BitConverter.ToUInt32(ConvValueAsciiToByte(strTmp.Substring(5, 16), 16), 0)
            If maxIndex = 0 Then
                MsgBox("Logger state is empty")
                Return
            End If
        End If

        ' Set logger state index
        bytCmd = BitConverter.GetBytes(0)
        strTmp = ConvByteToAscii(bytCmd)

        bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFLOGM" & strTmp & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        bytResp = mHwConfig.CurrentChannel.GetByteData()
        strTmp = System.Text.Encoding.ASCII.GetString(bytResp)
        ' A LOGM>ERROR reply means the start index was refused, so nothing is read.
        If (strTmp.Contains("LOGM>ERROR")) Then
            MsgBox("Index of logger state is error")
            Return
        End If

        'Get logger
        For i As Integer = 0 To 1 Step 0

            ' A Step of 0 never advances i, so this loops until the device answers RLOG>ERROR or a
            ' send fails; that reply marks the end of the entries.
            bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFRLOG" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
                MsgBox(mHwConfig.CurrentChannel.ErrMessage)
                Return
            End If

            bytResp = mHwConfig.CurrentChannel.GetByteData()
            strTmp = System.Text.Encoding.ASCII.GetString(bytResp)

            If (strTmp.Contains("RLOG>ERROR")) Then
                Exit For
            Else

                txtLogger.Text += vbCrLf
                ' Substring(5) drops the 5-character reply prefix. Each entry starts on a new
                ' line, so the text begins with a blank line.
                txtLogger.Text += strTmp.Substring(5)

                ' auto scroll down here
                txtLogger.SelectionStart = Len(txtLogger.Text)
                txtLogger.ScrollToCaret()
            End If

        Next

        If (MsgBox("Read logger state complete. Do you want to save it?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes) Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            svRec.Filter = "Text Files ( *.txt )|*.txt"

            If (svRec.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim outF As IO.StreamWriter
                ' False makes the writer overwrite an existing file instead of appending to it.
                outF = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)

                outF.Write(txtLogger.Text)
                outF.Close()

                MsgBox("Save file completely")

            End If
        Catch ex As Exception
            MsgBox("Error! " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' After a connection check and confirmation, sends LOC2 to clear the device's logger state.
    ''' Only a LOC2&gt;EMPTY reply empties txtLogger and reports success.
    ''' </summary>
    Private Sub btnClrLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrLog.Click
        Dim bytCmd(), bytResp() As Byte
        Dim strResp As String

        If (mHwConfig.CurrentChannel Is Nothing) Then
            MsgBox("USB Port is disconnected")
            Return
        Else
            If (mHwConfig.CurrentChannel.Connected = False) Then
                MsgBox("USB Port is disconnected")
                Return
            End If
        End If

        If (MsgBox("Do you want to clear all logger state?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes) Then
            Exit Sub
        End If

        bytCmd = System.Text.Encoding.ASCII.GetBytes("#FFLOC2" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(bytCmd) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Return
        End If

        bytResp = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(bytResp)

        If (strResp.Contains("LOC2>EMPTY")) Then
            txtLogger.Text = ""
            MsgBox("Clear all logger state successful")
        End If
    End Sub
End Class
