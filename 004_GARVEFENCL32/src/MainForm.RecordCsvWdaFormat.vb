' Downloads logged records from the connected device over its serial channel and writes them as a
' CSV file. It also builds pieces of a binary WDA file: a header, a packed payload for each
' record, and a closing block. The form's AI/DI check boxes and counter/status radio buttons
' decide which columns appear and how bytes are laid out everywhere. The WDA header's channel
' count, type bytes and recLen describe the same layout that RecordToFile packs, so both must be
' built from the same control state.
Option Explicit On

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    #Region "SaveCSV"
    ''' <summary>
    ''' Returns True once every requested row is written; on failure returns False with the reason
    ''' in strResp. total is the number of records to fetch.
    ''' </summary>
    Public Function SaveFileCSV(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        Dim FSdownload As IO.FileStream = Nothing

        SaveFileCSV = False
        ' Bytes per record, used to size each transfer: gMax_Rec_Size less 4 plus the 7 timestamp
        ' bytes parsed below. The parser walks the buffer without resetting per record, so it must
        ' consume exactly this many bytes per record or later rows are read from the wrong offset.
        __RecSize = gMax_Rec_Size - &H4 + 7

        Try
            Dim bytTmp() As Byte = New Byte(255) {}
            Dim bytCSV() As Byte = New Byte(255) {}

            Dim strAscii As String
            Dim bytSD() As Byte

            Dim data() As Byte
            ' The BINM command carries the ASCII form of a 4-byte zero from ConvByteToAscii. A
            ' reply containing BINM>ERROR aborts before any file is created.
            data = BitConverter.GetBytes(0)
            strAscii = ConvByteToAscii(data)

            bytSD = System.Text.Encoding.ASCII.GetBytes("#FFBINM" + strAscii + vbCr)

            ' The receive buffer is cleared before sending so stale bytes are not taken as the
            ' BINM reply.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()

            If mHwConfig.CurrentChannel.SendMessage(bytSD) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return SaveFileCSV
            End If

            bytSD = mHwConfig.CurrentChannel.GetByteData
            strAscii = System.Text.Encoding.ASCII.GetString(bytSD)
            If strAscii.Contains("BINM>ERROR") = True Then
                strResp = "Index of record is error"
                Return SaveFileCSV
            End If

            ' FileMode.Create truncates an existing file. The file is opened only after the device
            ' has accepted the index.
            FSdownload = System.IO.File.Open(FileName, IO.FileMode.Create)

            ' Columns follow the same order as the row values below. Tag columns come from
            ' chkTagEn, while row values depend on each tag's ctrl, so the columns line up only
            ' while the two agree.
            Dim strHead As String = "DATE,TIME"
            Dim count As Integer

            For count = 0 To __AI_NUM - 1
                If chkAiCtrls(count).Checked = True Then
                    strHead += "," + txtAiNames(count).Text
                End If
            Next
            For count = 0 To __DI_NUM - 1
                If chkDiCtrls(count).Checked = True Then
                    strHead += "," + txtDiNames(count).Text
                End If
            Next

            For count = 0 To 4 - 1
                If chkTagEn(count).Checked = True Then
                    strHead += "," + txtTagNames(count).Text
                End If
            Next

            strHead += vbCr
            ' The header must fit the 256-byte buffers. Longer text makes GetBytes throw, which
            ' the Catch reports through strResp.
            System.Text.Encoding.ASCII.GetBytes(strHead, 0, strHead.Length, bytCSV, 0)
            Array.ConstrainedCopy(bytCSV, 0, bytTmp, 0, strHead.Length)
            FSdownload.Write(bytTmp, 0, strHead.Length)

            Dim CSV As String = ""
            Dim strProc As String
            Dim rowsWritten As Integer = 0

            Dim totalBytes As Int32
            Dim downtotal As Integer = 0
            Dim rc As Integer = 0

            progressBar.Value = 0
            progressBar.Visible = True

            ' Records are requested in chunks of at most 32768. Example: total 40000 sends count
            ' 8000 (hex) for 32768 records, then 1C40 for the remaining 7232.
            Dim recordsLeft As Integer = total
            totalBytes = total * __RecSize

            Do
                Dim num As UInt16 = 0
                If recordsLeft > 32768 Then
                    num = 32768
                Else
                    num = CType(recordsLeft, UInt16)
                End If

                strAscii = num.ToString("X4")
                bytSD = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" + strAscii + vbCr)

                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                ' Total_Buff is the byte count for this chunk; totalBytes covers the whole
                ' download and scales the progress bar.
                Dim Total_Buff As Int32 = num * __RecSize
                Dim read_ret As Boolean = True
                Dim Ptr_data As Integer = 0
                ' CurrentChannel is converted to bcChannelUSB so its COMPort can be read directly.
                ' Any other channel type throws and ends in the Catch. Bytes left over are
                ' discarded so the chunk starts at offset 0.
                Dim channelUSB As MELVANEX.bcChannelUSB = mHwConfig.CurrentChannel
                If channelUSB.COMPort.BytesToRead > 0 Then channelUSB.COMPort.ReadExisting()

                channelUSB.COMPort.Write(bytSD, 0, bytSD.Length)
                ' VB array bounds give Total_Buff + 1 bytes. The loop below exits once exactly
                ' Total_Buff bytes have been read, and throws when no byte arrives within 1000 ms.
                bytSD = New Byte(Total_Buff) {}
                Dim lastDataTime As DateTime = DateTime.Now
                ' Each pass reads whatever has arrived into the buffer at Ptr_data. An empty pass
                ' only checks the 1000 ms silence limit.
                While read_ret = True
                    rc = channelUSB.COMPort.BytesToRead
                    rc = channelUSB.COMPort.Read(bytSD, Ptr_data, rc)
                    If rc > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If
                    Ptr_data += rc
                    downtotal += rc
                    ' The product is divided as Double and then rounded by CInt. Example: Maximum
                    ' 100, downtotal 5000 of totalBytes 20000 gives 25.
                    progressBar.Value = CInt((downtotal * (progressBar.Maximum)) / (totalBytes))
                    strProc = "Download " + downtotal.ToString + " of " + totalBytes.ToString + " Bytes"
                    tlsLabel.Text = strProc
                    Threading.Thread.Sleep(10)
                    ' The chunk ends only when the byte count matches exactly.
                    If Ptr_data = Total_Buff Then
                        read_ret = False
                    End If
                End While

                Dim year As Int32
                Dim month As Int32
                Dim day As Int32
                Dim hour As Int32
                Dim minute As Int32
                Dim second As Int32

                Dim srcPos As Int32 = 0
                ' Each iteration decodes one record and writes one CSV row. num counts the records
                ' left in this chunk.
                While num > 0
                    ' The timestamp is the first 7 bytes: a little-endian 16-bit year, then
                    ' month and day bytes printed as day/month/year, then hour, minute and second.
                    year = BitConverter.ToUInt16(bytSD, srcPos)
                    srcPos += 2
                    month = bytSD(srcPos)
                    srcPos += 1
                    day = bytSD(srcPos)
                    srcPos += 1
                    ' Day and month are padded to two digits, while the year is printed as its
                    ' plain number.
                    CSV = day.ToString("00") & "/" & month.ToString("00") & "/" & year & ","

                    hour = bytSD(srcPos)
                    srcPos += 1
                    CSV += hour.ToString("00") & ":"
                    minute = bytSD(srcPos)
                    srcPos += 1
                    CSV += minute.ToString("00") & ":"
                    second = bytSD(srcPos)
                    srcPos += 1
                    CSV += second.ToString("00")

                    Dim sVal As Single
                    ' Every AI and DI slot is a 4-byte Single in the record. Unchecked slots are
                    ' still stepped over so later fields stay aligned.
                    For count = 0 To __AI_NUM - 1
                        If chkAiCtrls(count).Checked = True Then
                            sVal = BitConverter.ToSingle(bytSD, srcPos)
                            CSV += "," + sVal.ToString(Format_Point(numAiPoints(count).Value))
                        End If
                        srcPos += 4
                    Next

                    For count = 0 To __DI_NUM - 1
                        If chkDiCtrls(count).Checked = True Then
                            sVal = BitConverter.ToSingle(bytSD, srcPos)
                            CSV += "," + sVal.ToString(Format_Point(numDiPoints(count).Value))
                        End If
                        srcPos += 4
                    Next

                    Dim iPoint As Int32 = 0
                    ' A tag's width follows its data_type: 0 is UInt32 (4 bytes), 1 is Single (4
                    ' bytes), 2 is Double (8 bytes). Decimal places come from numDiPoints at the
                    ' same index.
                    For count = 0 To 4 - 1
                        If CType(bdTagInfo(count).DataSource, bcTagInfo).ctrl = 1 Then

                            iPoint = 0
                            Dim fValue2 As Single = 0

                            If count >= 0 And count < __TOTAL_NUM Then
                                iPoint = numDiPoints(count).Value
                                Select Case CType(bdTagInfo(count).DataSource, bcTagInfo).data_type
                                    Case 0
                                        Dim uiVal As UInt32
                                        uiVal = BitConverter.ToUInt32(bytSD, srcPos)
                                        CSV += "," + uiVal.ToString(Format_Point(iPoint))
                                        srcPos += 4
                                    Case 1
                                        sVal = BitConverter.ToSingle(bytSD, srcPos)
                                        CSV += "," + sVal.ToString(Format_Point(iPoint))
                                        srcPos += 4
                                    Case 2
                                        Dim dbVal As Double
                                        dbVal = BitConverter.ToDouble(bytSD, srcPos)
                                        CSV += "," + dbVal.ToString(Format_Point(iPoint))
                                        srcPos += 8
                                End Select
                            ElseIf count = 2 Then
                                iPoint = 1
                                fValue2 = BitConverter.ToSingle(bytSD, srcPos)
                                CSV += "," + fValue2.ToString(Format_Point(iPoint))
                                srcPos += 4
                            ElseIf count = 3 Then
                                iPoint = 2
                                fValue2 = BitConverter.ToSingle(bytSD, srcPos)
                                CSV += "," + fValue2.ToString(Format_Point(iPoint))
                                srcPos += 4
                            End If
                        Else
                            ' Disabled tags are skipped with the same widths as enabled ones. A
                            ' data_type outside 0 to 2 advances nothing.
                            If count >= 0 And count < __TOTAL_NUM Then
                                Select Case CType(bdTagInfo(count).DataSource, bcTagInfo).data_type
                                    Case 0
                                        srcPos += 4
                                    Case 1
                                        srcPos += 4
                                    Case 2
                                        srcPos += 8
                                End Select
                            ElseIf count = 2 Then
                                srcPos += 4
                            ElseIf count = 3 Then
                                srcPos += 4
                            End If
                        End If
                    Next
                    CSV += vbCr
                    ' Each row must also fit the 256-byte buffers, or the write throws.
                    System.Text.Encoding.ASCII.GetBytes(CSV, 0, CSV.Length, bytCSV, 0)
                    Array.ConstrainedCopy(bytCSV, 0, bytTmp, 0, CSV.Length)
                    FSdownload.Write(bytTmp, 0, CSV.Length)

                    recordsLeft -= 1
                    num -= 1
                    rowsWritten += 1
                    ' The Do loop has no condition, so this Exit Do, leaving both loops, is its
                    ' only normal exit. The next chunk is requested only after the current one is
                    ' fully parsed.
                    If rowsWritten >= total Then
                        Exit Do
                    End If
                End While
            Loop
            FSdownload.Close()

            SaveFileCSV = True
        Catch ex As Exception
            ' A partly written file stays on disk; only the stream is closed.
            If Not IsNothing(FSdownload) Then FSdownload.Close()
            strResp = ex.Message
            SaveFileCSV = False
        End Try

    End Function

    #Region "Write a WDA file"
    ''' <summary>
    ''' Writes the header into bytDst from offset 0 and returns its length. Text goes into
    ''' fixed-width fields at its own length, and the unused rest of each field keeps whatever
    ''' bytDst already held. Text longer than its field runs into the following fields.
    ''' </summary>
    Private Function CreateHeaderWDA(ByVal samp As Integer, ByVal startTime As Date, ByRef bytDst() As Byte) As Integer
        Dim dstPos As Integer = 0

        System.Text.Encoding.ASCII.GetBytes("WISCO", 0, 5, bytDst, dstPos)
        dstPos += 5

        Array.ConstrainedCopy(New Byte() {1, 0, 0, &H41}, 0, bytDst, dstPos, 4)
        dstPos += 4

        System.Text.Encoding.ASCII.GetBytes("CL29 ", 0, 5, bytDst, dstPos)
        dstPos += 5

        Dim strTmp As String = ""
        strTmp = txtVersion.Text
        ' The version text gets a 15-byte field.
        System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
        dstPos += (15)

        ' Only the low two bytes of samp, little-endian, are stored.
        Array.ConstrainedCopy(BitConverter.GetBytes(samp), 0, bytDst, dstPos, 2)
        dstPos += 2
        ' The start time is stored as second, minute, hour, day, month, year, the reverse of the
        ' CSV order. Each value is narrowed to a Byte, so a year outside 2000 to 2255 throws
        ' OverflowException.
        bytDst(dstPos) = startTime.Second
        dstPos += 1
        bytDst(dstPos) = startTime.Minute
        dstPos += 1
        bytDst(dstPos) = startTime.Hour
        dstPos += 1
        bytDst(dstPos) = startTime.Day
        dstPos += 1
        bytDst(dstPos) = startTime.Month
        dstPos += 1
        Dim iYear As Integer = startTime.Year - 2000
        bytDst(dstPos) = iYear
        dstPos += 1

        Dim anCnt As UInt16 = 0
        Dim recLen As UInt16
        Dim Count_ As Integer

        For Count_ = 0 To __AI_NUM - 1
            If chkAiCtrls(Count_).Checked = True Then
                anCnt += 1
            End If
        Next
        For Count_ = 0 To __DI_NUM - 1
            If chkDiCtrls(Count_).Checked = True Then
                anCnt += 1
            End If
        Next
        ' anCnt equals the number of type bytes and channel descriptors written next.
        Array.ConstrainedCopy(BitConverter.GetBytes(anCnt), 0, bytDst, dstPos, 2)
        dstPos += 2

        ' recLen counts the bytes written after the recLen field. That is 26 fixed bytes (20 name,
        ' 1 version, 2, 2 and 1) plus each descriptor: 24 per AI, 22 per counter and 31 per
        ' status. Example: two AI and one counter give 26 + 48 + 22 = 96.
        recLen = 26
        For Count_ = 0 To __AI_NUM - 1
            If chkAiCtrls(Count_).Checked = True Then
                bytDst(dstPos) = 7
                recLen += 24 '20 + 4 (value size)
                dstPos += 1
            End If
        Next
        For Count_ = 0 To __DI_NUM - 1
            If chkDiCtrls(Count_).Checked = True Then
                If radDiCounters(Count_).Checked = True Then
                    bytDst(dstPos) = 7
                    recLen += 22 '18 + 4 (value size)
                ElseIf radDiStatuses(Count_).Checked = True Then
                    bytDst(dstPos) = 0
                    recLen += 31 ' 27 + 4 (value size)
                End If
                dstPos += 1
            End If
        Next
        Array.ConstrainedCopy(BitConverter.GetBytes(recLen), 0, bytDst, dstPos, 2)
        dstPos += 2
        strTmp = txtDeviceName.Text
        System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)

        ' The device name has a 20-byte field. It is followed by version byte 1, a zero 16-bit
        ' word, the 16-bit value 1440 and a zero byte.
        dstPos += 20
        bytDst(dstPos) = 1 'version number
        dstPos += 1
        Array.ConstrainedCopy(BitConverter.GetBytes(0), 0, bytDst, dstPos, 2)
        dstPos += 2

        Array.ConstrainedCopy(BitConverter.GetBytes(1440), 0, bytDst, dstPos, 2)
        dstPos += 2

        bytDst(dstPos) = 0
        dstPos += 1

        ' AI descriptor: type 1, 12-byte name, 10-byte unit and one byte of decimal places, 24
        ' bytes in all.
        For Count_ = 0 To __AI_NUM - 1
            If chkAiCtrls(Count_).Checked = True Then
                bytDst(dstPos) = 1
                dstPos += 1
                strTmp = txtAiNames(Count_).Text
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                dstPos += 12
                strTmp = txtAiUnits(Count_).Text
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                dstPos += 10
                bytDst(dstPos) = Convert.ToByte(numAiPoints(Count_).Value)
                dstPos += 1
            End If
        Next

        ' A status DI takes 31 bytes (type 2, name, on text and off text at 10 bytes each). A
        ' counter DI takes 22 bytes (type 3, name, units and decimal places).
        For Count_ = 0 To __DI_NUM - 1
            If chkDiCtrls(Count_).Checked = True Then
                If radDiStatuses(Count_).Checked = True Then
                    bytDst(dstPos) = 2
                    dstPos += 1
                    strTmp = txtDiNames(Count_).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                    dstPos += 10
                    strTmp = txtDiOns(Count_).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                    dstPos += 10
                    strTmp = txtDiOffs(Count_).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                    dstPos += 10
                ElseIf radDiCounters(Count_).Checked = True Then
                    bytDst(dstPos) = 3
                    dstPos += 1
                    strTmp = txtDiNames(Count_).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                    dstPos += 10
                    strTmp = txtDiUnits(Count_).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, dstPos)
                    dstPos += 10
                    bytDst(dstPos) = Convert.ToByte(numDiPoints(Count_).Value)
                    dstPos += 1
                End If
            End If
        Next
        Return dstPos
    End Function

    ''' <summary>
    ''' Packs one raw record, vByte, into bytDst without its timestamp and returns the byte count.
    ''' Checked AI and counter values are copied as raw 4-byte values, and status inputs become
    ''' bits. Example: one checked AI, DI0 as counter and DI1 as status give 4 + 4 + 1 = 9 bytes.
    ''' </summary>
    Private Function RecordToFile(ByVal vByte As Byte(), ByRef bytDst() As Byte) As Integer
        Dim dstPos As Integer = 0
        ' Starts at 7 to skip the timestamp.
        Dim srcPos As Integer = 7

        Dim compt As Integer
        Dim statusBit As Byte

        'pass the Timestamp
        'Analog Inputs
        For compt = 0 To __AI_NUM - 1
            If chkAiCtrls(compt).Checked = True Then
                Array.ConstrainedCopy(vByte, srcPos, bytDst, dstPos, 4)
                dstPos += 4
            End If
            srcPos += 4
        Next

        'Digital Inputs
        statusBit = 0

        ' Unchecked inputs still consume 4 source bytes because the raw record holds every slot.
        For compt = 0 To __DI_NUM - 1
            If chkDiCtrls(compt).Checked = True Then
                If radDiCounters(compt).Checked = True Then
                    Array.ConstrainedCopy(vByte, srcPos, bytDst, dstPos, 4)
                    dstPos += 4

                ElseIf radDiStatuses(compt).Checked = True Then

                    ' A zero value leaves the bit clear and anything else sets it. statusBit counts
                    ' statuses already packed, so the first goes in bit 0. Example: DI0 on and DI1
                    ' off gives 1. Bits are added, so the first status clears this byte of bytDst,
                    ' which still holds the previous record.
                    If statusBit = 0 Then bytDst(dstPos) = 0
                    If BitConverter.ToSingle(vByte, srcPos) = 0 Then
                        bytDst(dstPos) += 0 << statusBit
                    Else
                        bytDst(dstPos) += 1 << statusBit
                    End If
                    statusBit += 1

                    ' The status byte is closed after the last status digital input.
                    If compt = 1 OrElse Not (chkDiCtrls(1).Checked = True AndAlso radDiStatuses(1).Checked = True) Then dstPos += 1
                End If

            End If
            srcPos += 4
        Next

        RecordToFile = dstPos

    End Function

    ''' <summary>
    ''' Writes the record count as a 4-byte little-endian value, then the bytes AA 55. It always
    ''' returns 6.
    ''' </summary>
    Private Function CloseHeaderWDA(ByVal numRec As Int32, ByRef bytDst() As Byte) As Integer
        Dim dstPos As Integer = 0

        Array.ConstrainedCopy(BitConverter.GetBytes(numRec), 0, bytDst, dstPos, 4)
        dstPos += 4
        Array.ConstrainedCopy(New Byte() {&HAA, &H55}, 0, bytDst, dstPos, 2)
        dstPos += 2
        Return dstPos
    End Function

    ''' <summary>
    ''' Gregorian rule returning 1 or 0: 2000 gives 1 (divisible by 400), 1900 gives 0 (by 100 only)
    ''' and 2023 gives 0.
    ''' </summary>
    Private Function isLeapYear(ByVal year As Int32) As Int32
        If year Mod 400 = 0 Then
            isLeapYear = 1
        ElseIf year Mod 100 = 0 Then
            isLeapYear = 0
        ElseIf year Mod 4 = 0 Then
            isLeapYear = 1
        Else
            isLeapYear = 0
        End If
    End Function

    #End Region

    #End Region

End Class
