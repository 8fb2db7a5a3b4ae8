' Downloads recorded samples and log entries from a connected device over the form's current
' channel, and saves them to disk. On the save path, the handler asks the device for its record
' count. SaveFileWDA then writes a header built by CreateHeaderWDA, streams records in requests of
' up to 32768, converts each with RecordToFile and finishes with the CloseHeaderWDA trailer. The
' header, the per-record size and the record conversion all read the same chkAiCtrls, chkDiCtrls,
' radDiCounters and radDiStatuses controls, so those controls must not change during a save. The
' clear and log-read handlers send single text commands ending in a carriage return and match
' marker strings in the replies.
Imports System.IO

Imports MELVANEX

Partial Public Class MainForm
    Inherits Form

#Region "Local variable definitions"


#End Region

#Region "Support Function"
    ''' <summary>
    ''' Fills bytDst from offset 0 with the file header and returns its length in bytes. Each text
    ''' field is written at its start, and index then jumps by the field's fixed width. Shorter text
    ''' therefore leaves the rest of the field as it was, which is zero in the fresh 512-byte buffer
    ''' SaveFileWDA passes. Example: one checked chkAiCtrls box and one DI in counter mode give 111
    ''' bytes; two of each in status mode give the largest header, 177 bytes.
    ''' </summary>
    Private Function CreateHeaderWDA(ByRef bytDst() As Byte) As Integer
        Dim index As Integer
        Dim Cnt As Integer

        index = 0
        System.Text.Encoding.ASCII.GetBytes("WISCO", 0, 5, bytDst, index)
        index = index + 5

        System.Array.ConstrainedCopy(New Byte() {2, 0, 0, 66}, 0, bytDst, index, 4)
        index = index + 4
        Dim str As String
        ' Model and serial, joined with a hyphen, fill a 20-byte field. The 3 bytes after it are
        ' skipped and stay as they were.
        str = mSystem.Model_Name + "-" + mSystem.Serial_Number

        System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
        index = index + 20

        index = index + 3
        Dim numType As Byte
        numType = 1
        Dim NumOffset As UShort

        ' numType is one plus each checked chkAiCtrls and chkDiCtrls box, e.g. one analog and two
        ' digital give 4. Exactly that many type bytes follow: the fixed 12, then one per checked
        ' box.
        For Cnt = 0 To 1
            If chkAiCtrls(Cnt).Checked = True Then
                numType = numType + 1
            End If
        Next

        For Cnt = 0 To 1
            If chkDiCtrls(Cnt).Checked = True Then
                numType = numType + 1
            End If
        Next

        bytDst(index) = numType
        index = index + 1

        ' NumOffset ends as the byte length of the section from the device name to the last
        ' channel descriptor. The 27 covers name 20, sample rate 1, timer mode 2, timer 2 and two
        ' single bytes. Each AI, DI counter or DI status then adds its descriptor size: 24, 22 or
        ' 31. Example: one AI and one counter give 27 + 24 + 22 = 73.
        NumOffset = 26
        bytDst(index) = 12

        NumOffset = NumOffset + 1

        index = index + 1


        For Cnt = 0 To 1
            If chkAiCtrls(Cnt).Checked = True Then
                bytDst(index) = 7
                NumOffset = NumOffset + 24
                index = index + 1
            End If
        Next

        ' A checked DI with neither radio button set still takes a type byte, left at its current
        ' value, but adds nothing to NumOffset and gets no descriptor below.
        For Cnt = 0 To 1
            If chkDiCtrls(Cnt).Checked = True Then
                If radDiCounters(Cnt).Checked = True Then
                    bytDst(index) = 7
                    NumOffset = NumOffset + 22
                ElseIf radDiStatuses(Cnt).Checked = True Then
                    bytDst(index) = 0
                    NumOffset = NumOffset + 31
                End If
                index = index + 1
            End If
        Next

        ' Only the two bytes of the UShort are written, in BitConverter's platform byte order.
        System.Array.ConstrainedCopy(BitConverter.GetBytes(NumOffset), 0, bytDst, index, 2)
        index = index + 2


        str = txtDeviceName.Text
        System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
        index = index + 20


        '*** Sample Rate
        If (RecordMode.SelectedIndex = 2) OrElse (RecordMode.SelectedIndex = 3) Then
            ' RecordMode indexes 2 and 3 write 2 and index 0 writes 1. Any other index, including
            ' -1 when nothing is selected, writes 0.
            bytDst(index) = 2
        Else
            If (RecordMode.SelectedIndex = 0) Then
                bytDst(index) = 1
            Else
                bytDst(index) = 0
            End If
        End If
        ' BitConverter.GetBytes on an Integer gives four bytes, and the two copies below keep only
        ' the first two. On a little-endian machine, 0 writes 00 00 and 65535 writes FF FF.
        index = index + 1

        '*** Timer Mode    
        System.Array.ConstrainedCopy(BitConverter.GetBytes(0), 0, bytDst, index, 2)
        index = index + 2

        '*** Timer
        System.Array.ConstrainedCopy(BitConverter.GetBytes(65535), 0, bytDst, index, 2)
        index = index + 2

        '*** Analog Filter Time Constant (Unit = sensor * 1000)
        bytDst(index) = 0
        index = index + 1

        bytDst(index) = 4
        index = index + 1    'reserved 4

        ' Each checked chkAiCtrls entry adds a 24-byte descriptor: 1 type byte, a 12-byte name, a
        ' 10-byte unit and 1 points byte. This matches the 24 added to NumOffset.
        For Cnt = 0 To 1
            If chkAiCtrls(Cnt).Checked = True Then
                'AI Type = (1 status or 4 byte float)
                'AI Name
                'AI Unit
                'AI Number Point
                bytDst(index) = 1
                index = index + 1 '*** 11-10-2015

                str = txtAiNames(Cnt).Text
                System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                index = index + 12
                str = txtAiUnits(Cnt).Text
                System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                index = index + 10
                ' Convert.ToByte rounds a fractional value and throws OverflowException outside 0
                ' to 255.
                bytDst(index) = Convert.ToByte(numAiPoints(Cnt).Value)
                index = index + 1
            End If
        Next

        For Cnt = 0 To 1
            'DI Status Type (2)
            'DI Name
            'DI ON
            'DI OFF
            'DI Counter Type (3)
            'DI Name
            'DI Unit
            'DI Number Points
            If chkDiCtrls(Cnt).Checked = True Then
                ' Status descriptors take 31 bytes (1 + 10 + 10 + 10) and counter descriptors take
                ' 22 (1 + 10 + 10 + 1), the same sizes counted into NumOffset. Descriptors follow
                ' the order of the type bytes written earlier.
                If radDiStatuses(Cnt).Checked = True Then
                    bytDst(index) = 2
                    index = index + 1

                    str = txtDiNames(Cnt).Text
                    System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                    index = index + 10
                    str = txtDiOns(Cnt).Text
                    System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                    index = index + 10
                    str = txtDiOffs(Cnt).Text
                    System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                    index = index + 10
                ElseIf radDiCounters(Cnt).Checked = True Then
                    bytDst(index) = 3
                    index = index + 1

                    str = txtDiNames(Cnt).Text
                    System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                    index = index + 10
                    str = txtDiUnits(Cnt).Text
                    System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, bytDst, index)
                    index = index + 10

                    bytDst(index) = Convert.ToByte(numDiPoints(Cnt).Value)
                    index = index + 1
                End If
            End If
        Next

        Return index

    End Function


    ''' <summary>
    ''' Converts one raw device record in vByte into the file's record layout in bytDst and returns
    ''' the number of bytes written. Input is a BitConverter UInt16 year, five single date and time
    ''' bytes, then 4 bytes per checked channel. Output is six date bytes in reverse order (second
    ''' first, year minus 2000 last), followed by channel data. bytDst must be zero on entry,
    ''' because status bits are added to the byte already there. Example: one AI and one DI counter
    ''' give 6 + 4 + 4 = 14 bytes.
    ''' </summary>
    Private Function RecordToFile(ByVal vByte() As Byte, ByRef bytDst() As Byte) As Integer
        Dim yearCode As Byte = 0 '= 2001-2000
        Dim monthCode As Byte = 0
        Dim dayCode As Byte = 0

        Dim hourCode As Byte = 0
        Dim minuteCode As Byte = 0
        Dim secondCode As Byte = 0

        Dim cnt As Integer

        Dim dstIndex As Integer = 0
        Dim index As Integer = 0

        Dim Code As UShort
        Code = BitConverter.ToUInt16(vByte, index)
        index = index + 2

        ' Example: a year of 2015 gives 15. The result must fit a Byte, so a year outside 2000 to
        ' 2255 raises OverflowException, which SaveFileWDA's Catch turns into a failed save.
        yearCode = Code - 2000  'Year 2001-2000
        monthCode = vByte(index)   'month 1-Jan
        index = index + 1

        dayCode = vByte(index)    'day 1-31
        index = index + 1

        hourCode = vByte(index)   'hour 0-23
        index = index + 1

        minuteCode = vByte(index) 'minute 0-59
        index = index + 1

        secondCode = vByte(index) 'second 0-59
        index = index + 1

        bytDst(dstIndex) = secondCode
        dstIndex = dstIndex + 1
        bytDst(dstIndex) = minuteCode
        dstIndex = dstIndex + 1
        bytDst(dstIndex) = hourCode
        dstIndex = dstIndex + 1
        bytDst(dstIndex) = dayCode
        dstIndex = dstIndex + 1
        bytDst(dstIndex) = monthCode
        dstIndex = dstIndex + 1
        bytDst(dstIndex) = yearCode
        dstIndex = dstIndex + 1

        For cnt = 0 To 1
            If chkAiCtrls(cnt).Checked = True Then
                ' Analog values are copied as their raw 4 bytes, without conversion.
                System.Array.ConstrainedCopy(vByte, index, bytDst, dstIndex, 4)
                dstIndex = dstIndex + 4
                index = index + 4
            End If
        Next

        Dim dIStatusCnt As Byte = 0
        ' A DI in counter mode copies its 4 bytes raw. A DI in status mode reads its 4 bytes as a
        ' Single and sets bit dIStatusCnt when the value is nonzero: bit 0 for the first status
        ' channel, bit 1 for the second. Example: DI0 status 1.0 and DI1 status 0.0 give the byte
        ' 0x01.
        For cnt = 0 To 1
            If chkDiCtrls(cnt).Checked = True Then
                If radDiCounters(cnt).Checked = True Then
                    System.Array.ConstrainedCopy(vByte, index, bytDst, dstIndex, 4)
                    dstIndex = dstIndex + 4
                ElseIf radDiStatuses(cnt).Checked = True Then
                    Dim status As Single
                    status = BitConverter.ToSingle(vByte, index)

                    If status = 0 Then
                        bytDst(dstIndex) = bytDst(dstIndex) + (0 << dIStatusCnt)
                    Else
                        bytDst(dstIndex) = bytDst(dstIndex) + (1 << dIStatusCnt)
                    End If
                    dIStatusCnt = dIStatusCnt + 1

                    ' The shared status byte is stepped over after the last status channel, so both
                    ' status bits land in the same byte.
                    If cnt = 1 OrElse Not (chkDiCtrls(1).Checked = True AndAlso radDiStatuses(1).Checked = True) Then
                        dstIndex = dstIndex + 1
                    End If
                End If
                ' The input position moves 4 bytes for each checked DI, whatever its mode, so it
                ' stays aligned with the raw record size SaveFileWDA computes.
                index = index + 4
            End If
        Next

        Return dstIndex

    End Function

    ''' <summary>
    ''' Writes the 6-byte trailer into bytDst and returns 6. The trailer is numRec as a 4-byte
    ''' BitConverter Integer, followed by the marker bytes &amp;HAA and &amp;H55.
    ''' </summary>
    Private Function CloseHeaderWDA(ByVal numRec As Integer, ByRef bytDst() As Byte) As Integer

        Dim index As Integer

        index = 0
        System.Array.ConstrainedCopy(BitConverter.GetBytes(numRec), 0, bytDst, index, 4)
        index = index + 4
        System.Array.ConstrainedCopy(New Byte() {&HAA, &H55}, 0, bytDst, index, 2)
        index = index + 2

        Return index

    End Function

    ''' <summary>
    ''' Returns 1 for a Gregorian leap year and 0 otherwise. A year not divisible by 4 matches no
    ''' branch and leaves Result at its Integer default of 0. Examples: 2000 gives 1, 1900 gives 0,
    ''' 2016 gives 1 and 2015 gives 0.
    ''' </summary>
    Private Function isLeapYear(ByVal year As Integer) As Integer
        Dim Result As Integer

        If ((year Mod 400) = 0) Then
            Result = 1
        ElseIf ((year Mod 100) = 0) Then
            Result = 0
        ElseIf ((year Mod 4) = 0) Then
            Result = 1
        End If

        isLeapYear = Result
    End Function


    ''' <summary>
    ''' Downloads total records and writes them to FileName as header, converted records and
    ''' trailer. It first resets the device read index to zero. It then requests records in chunks
    ''' over the channel's serial port, reading until each chunk's full byte count has arrived.
    ''' Returns True on success. On any exception it closes the stream, puts the message in strResp
    ''' and returns False, leaving whatever was already written in the file.
    ''' </summary>
    Private Function SaveFileWDA(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        Dim objFileStream As FileStream = Nothing
        ' One 512-byte buffer is reused for the header, each converted record and the trailer, and
        ' is cleared between uses.
        Dim bytData(511) As Byte
        Dim bytSend() As Byte
        Dim blockBytes() As Byte
        Dim writeLen As Integer
        Dim index As Integer
        Dim strRead As String
        Dim bytRead() As Byte
        Dim bytParam(3) As Byte
        Dim recCount As Integer = 0
        Dim recNum As Integer
        Dim recSize As Integer


        Try
            progressBar.Value = 0
            progressBar.Visible = True

            '*** Set read index
            bytParam = BitConverter.GetBytes(0)
            ' The zero read index, as four BitConverter bytes, goes through ConvByteToAscii and is
            ' appended to the #FFBINM command.
            strRead = ConvByteToAscii(bytParam)
            bytSend = System.Text.Encoding.ASCII.GetBytes("#FFBINM" + strRead + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            'Send message to ML2000
            If mHwConfig.CurrentChannel.SendMessage(bytSend) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If

            Dim replyBytes() As Byte = mHwConfig.CurrentChannel.GetByteData

            strRead = System.Text.Encoding.ASCII.GetString(replyBytes)
            ' Only a reply containing BINM>ERROR stops here. Any other reply lets the download
            ' continue.
            If strRead.Contains("BINM>ERROR") = True Then
                Throw New System.Exception("Unable to set index")
            End If

            '*** Get 32768 record

            Dim sample_rec As UInteger = 0

            Dim numBytes As Integer
            Dim totalBytes As Integer
            ' numBytes is the raw record size: 7 bytes for the year and five date and time bytes
            ' RecordToFile reads, plus 4 per checked chkAiCtrls or chkDiCtrls box. Example: one
            ' box of each gives 15 bytes.
            numBytes = 7    'TimeStamp 6 byte + Aout 1 Byte
            For cnt As Integer = 0 To 1
                If chkAiCtrls(cnt).Checked = True Then
                    numBytes = numBytes + 4    'Analog data 4 bytes
                End If
            Next
            For cnt As Integer = 0 To 1
                If chkDiCtrls(cnt).Checked = True Then
                    numBytes = numBytes + 4    'Digital data 4 bytes)
                End If
            Next

            ' totalBytes is used only to scale the progress bar and the status label.
            totalBytes = (total * numBytes)

            Dim accNumBytes As Integer = 0

            recNum = total
            ' FileMode.Create replaces an existing file of the same name.
            objFileStream = File.Open(FileName, FileMode.Create)
            ' ReDim with upper bound numBytes makes numBytes + 1 bytes. Only the first numBytes
            ' are filled per record, and the same holds for blockBytes with sizeByte.
            ReDim bytRead(0 To numBytes)
            writeLen = CreateHeaderWDA(bytData)
            objFileStream.Write(bytData, 0, writeLen)

            Do
                ' When recNum is at most 32768, one request asks for all remaining records. Above
                ' that, a request asks for 32768.
                If recNum > 32768 Then
                    recSize = 32768
                Else
                    recSize = recNum
                End If

                'Send READ command for Secondary Channel
                'Format:#FFRRE2 + (index read) + vbCr
                strRead = recSize.ToString("X4")
                ' The chunk size is sent as four uppercase hex digits after #FFRRE2. Example: a
                ' total of 40000 gives a request for 32768 ("8000"), then one for 7232 ("1C40").
                bytSend = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" + strRead + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                'Send message to ML2000
                Dim sizeByte As Integer = recSize * numBytes

                Dim continue_loop As Boolean = True
                Dim bytesReceived As Integer = 0
                Dim bytesRead As Integer


                Dim USBPort As MELVANEX.bcChannelUSB
                ' CType throws InvalidCastException when the current channel is not a
                ' bcChannelUSB, and the Catch turns that into a False result. From here the
                ' exchange uses the channel's COMPort directly instead of SendMessage, so the
                ' reply can be read in pieces.
                USBPort = CType(mHwConfig.CurrentChannel, MELVANEX.bcChannelUSB)

                ' Bytes left in the port's receive buffer are discarded before the request, so
                ' they are not taken as the start of this chunk.
                If USBPort.COMPort.BytesToRead > 0 Then
                    USBPort.COMPort.ReadExisting()
                End If

                USBPort.COMPort.Write(bytSend, 0, bytSend.Length)

                ' blockBytes is reallocated for every chunk, so a smaller last chunk does not
                ' reuse stale data from the previous one.
                ReDim blockBytes(sizeByte)

                ' This loop ends when sizeByte bytes have arrived, and throws when no byte arrives
                ' within 1000 ms. It runs on the UI thread, so Me.Refresh keeps the progress
                ' bar and status label painting.
                Dim lastDataTime As DateTime = DateTime.Now
                While (continue_loop = True)
                    ' Each pass asks for no more than the port has buffered and the chunk still
                    ' needs, so nothing beyond sizeByte is read into this chunk.
                    bytesRead = Math.Min(USBPort.COMPort.BytesToRead, sizeByte - bytesReceived)
                    bytesRead = USBPort.COMPort.Read(blockBytes, bytesReceived, bytesRead)
                    If bytesRead > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New System.Exception("Download timeout")
                    End If
                    bytesReceived = bytesReceived + bytesRead
                    accNumBytes = accNumBytes + bytesRead
                    ' Progress is scaled against totalBytes across all chunks. Example: with
                    ' 150000 bytes expected, 75000 received sets the bar to half its Maximum.
                    progressBar.Value = CInt((accNumBytes * progressBar.Maximum) / totalBytes)
                    tlsLabel.Text = "Download " + accNumBytes.ToString + " of " + totalBytes.ToString + " Bytes"
                    Me.Refresh()
                    If bytesReceived >= sizeByte Then
                        continue_loop = False
                    End If
                End While

                index = 0
                ' blockBytes is cut into recSize slices of numBytes each. bytRead and bytData are
                ' cleared first so that each RecordToFile call starts from zero, which its
                ' status-bit addition needs.
                While (recSize > 0)
                    System.Array.Clear(bytData, 0, bytData.Length)
                    System.Array.Clear(bytRead, 0, numBytes)
                    System.Array.ConstrainedCopy(blockBytes, index, bytRead, 0, numBytes)
                    index = index + numBytes
                    writeLen = RecordToFile(bytRead, bytData)
                    objFileStream.Write(bytData, 0, writeLen)
                    System.Array.Clear(bytData, 0, bytData.Length)
                    sample_rec = sample_rec + 1
                    recNum = recNum - 1
                    recSize = recSize - 1
                    recCount = recCount + 1
                    ' recCount counts records across all requests. When it reaches total, the
                    ' trailer goes after the last record and the file is closed here. This is the
                    ' only way out of the Do loop on success.
                    If (recCount >= total) Then
                        ' sample_rec counts records the same way recCount does, so the trailer
                        ' carries the number of records written.
                        writeLen = CloseHeaderWDA(sample_rec, bytData)
                        objFileStream.Write(bytData, 0, writeLen)
                        System.Array.Clear(bytData, 0, bytData.Length)
                        writeLen = 0
                        objFileStream.Close()
                        objFileStream = Nothing
                        Exit Do
                    End If
                End While

            Loop

            Return True
        Catch ex As System.Exception
            ' The stream is closed here, and strResp carries the message for Save_File to report.
            If IsNothing(objFileStream) = False Then
                objFileStream.Close()
            End If

            strResp = ex.Message
            Return False
        End Try


    End Function

#End Region

#Region "Save CSV"
    ''' <summary>
    ''' Checks the channel, then asks the device for its record count with #FFRNUM. A nonzero count
    ''' is passed to Save_File, and the text Save_File returns is shown in a message box. Both
    ''' connection checks must pass before any command is sent.
    ''' </summary>
    Private Sub btnSvCsv_Click(sender As Object, e As EventArgs) Handles btnSvCsv.Click
        Dim bytData() As Byte
        Dim strData As String
        Dim intRec As UInteger


        'Get System Information
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        'Check Channel Object is Nothing
        If (mHwConfig.CurrentChannel Is Nothing) = True Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        'Coonected Channel

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        '*** Get Param from UI
        mHwConfig.UpdateObjectData()
        RefreshAllBindingSource()
        GetFromNonBindingData()

        'Get number of recorded data
        'Format: #FFRNUM + vbCr
        bytData = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        'Send message to ML2000
        If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        'bytData contains the response from ML2000
        bytData = mHwConfig.CurrentChannel.GetByteData()

        strData = System.Text.Encoding.ASCII.GetString(bytData)
        If strData.Contains("RNUM>") = True Then
            ' The count comes from the 16 characters after the 5-character "RNUM>" prefix, and
            ' BitConverter reads the first 4 converted bytes as a UInt32. If the reply lacks
            ' "RNUM>", the save is not started.
            intRec = BitConverter.ToUInt32(ConvValueAsciiToByte(strData.Substring(5, 16), 16), 0)
            If intRec = 0 Then
                MessageBox.Show("Record data is empty", mSystem.Model_Name)
                Exit Sub
            End If
        Else
            MessageBox.Show("Unable to read number of records", mSystem.Model_Name)
            Exit Sub
        End If

        MessageBox.Show(Save_File(CInt(intRec)), mSystem.Model_Name)
    End Sub
    ''' <summary>
    ''' Lets the user pick a file and chooses the writer by name: a name containing .csv goes to
    ''' SaveFileCSV, otherwise a name containing .wda goes to SaveFileWDA. A name containing both
    ''' goes to CSV. Returns the success text, "Error! " plus the message on failure, or an empty
    ''' string when the dialog is cancelled or neither extension appears. A False result is rethrown
    ''' as an exception so both savers share the Catch.
    ''' </summary>
    Private Function Save_File(ByVal recVal As Integer) As String
        Dim strMsg As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try

            svRec.Filter = "WDA Files (*.wda)|*.wda|CSV Files (*.csv)|*.csv"
            If (svRec.ShowDialog() = DialogResult.OK) Then
                If svRec.FileName.Contains(".csv") = True Then
                    If SaveFileCSV(svRec.FileName, strMsg, recVal) = True Then
                        strMsg = "Save File Successfully."
                    Else
                        Throw New System.Exception(strMsg)
                    End If
                ElseIf svRec.FileName.Contains(".wda") = True Then
                    If SaveFileWDA(svRec.FileName, strMsg, recVal) = True Then
                        strMsg = "Save File Successfully."
                    Else
                        Throw New System.Exception(strMsg)
                    End If
                End If
            End If

        Catch ex As Exception
            strMsg = "Error! " + ex.Message
        Finally
            ' Runs on success and on failure alike. It restores the cursor and hides and clears
            ' the progress display that SaveFileWDA used.
            Me.Cursor = Cursors.Default
            progressBar.Visible = False
            tlsLabel.Text = ""
        End Try

        Return strMsg

    End Function
#End Region

    ''' <summary>
    ''' After the user confirms with Yes, a True result from Clear_Record resets the shown record
    ''' count to 0. On False nothing more is shown here, since Clear_Record reports only connection
    ''' and send failures.
    ''' </summary>
    Private Sub btnClrRec_Click(sender As Object, e As EventArgs) Handles btnClrRec.Click

        If MessageBox.Show("Do you want to clear all records?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            If Clear_Record() = True Then
                txtNumRec.Text = 0
                MessageBox.Show("Clear all records successfully", mSystem.Model_Name)
            End If
        End If

    End Sub
#Region "Record Clear"
    ''' <summary>
    ''' Sends #FFBIC2 and returns True only when the reply contains BIC2&gt;EMPTY. Any other reply
    ''' gives False without a message.
    ''' </summary>
    Private Function Clear_Record() As Boolean
        Dim bytData() As Byte
        Dim strData As String


        'Get System Information
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        'Check Channel Object is Nothing
        If (mHwConfig.CurrentChannel Is Nothing) = True Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Return False
        End If
        'Coonected Channel

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Return False
        End If

        'Clear all recorded data
        'Format: #FFBIC2 + vbCr
        bytData = System.Text.Encoding.ASCII.GetBytes("#FFBIC2" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        'Send message to ML2000
        If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Return False
        End If
        'bytData contains the response from ML2000
        bytData = mHwConfig.CurrentChannel.GetByteData()

        strData = System.Text.Encoding.ASCII.GetString(bytData)
        If strData.Contains("BIC2>EMPTY") = True Then
            Return True
        End If

        Return False
    End Function
#End Region

#Region "Read/Clear Logger"
    ''' <summary>
    ''' Reads log entries into txtLogger and offers to save them as text. The commands must run in
    ''' order: #FFLGNM checks the entry count, #FFLOGM sets the read index to 0, then #FFRLOG
    ''' repeats until a reply contains RLOG&gt;ERROR.
    ''' </summary>
    Private Sub btnRdLog_Click(sender As Object, e As EventArgs) Handles btnRdLog.Click
        Dim bytData() As Byte
        Dim index As Integer
        Dim strData As String

        'Get System Information
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        txtLogger.Text = ""

        'Check Channel Object is Nothing
        If (mHwConfig.CurrentChannel Is Nothing) = True Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        'Coonected Channel

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        'Return number of logger state
        'Format: #FFLGNM + vbCr
        bytData = System.Text.Encoding.ASCII.GetBytes("#FFLGNM" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        'Send message to ML2000
        If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        'bytData contains the response from ML2000
        bytData = mHwConfig.CurrentChannel.GetByteData()

        strData = System.Text.Encoding.ASCII.GetString(bytData)
        ' A zero count ends the read here. A reply without LGNM> skips this check, and the read
        ' still goes ahead.
        If strData.Contains("LGNM>") = True Then
            If BitConverter.ToUInt32(ConvValueAsciiToByte(strData.Substring(5, 16), 16), 0) = 0 Then
                MessageBox.Show("Logger state is empty", mSystem.Model_Name)
                Exit Sub
            End If

        End If

        'Set read index
        'Format: #FFLOGM + index + vbCr
        bytData = BitConverter.GetBytes(0)
        strData = ConvByteToAscii(bytData)
        bytData = System.Text.Encoding.ASCII.GetBytes("#FFLOGM" + strData + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        'Send message to ML2000
        If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        bytData = mHwConfig.CurrentChannel.GetByteData

        strData = System.Text.Encoding.ASCII.GetString(bytData)
        If strData.Contains("LOGM>ERROR") = True Then
            MessageBox.Show("Index of logger state is error", mSystem.Model_Name)
            Exit Sub
        End If

        ' Step 0 never advances index, so the loop runs until a reply contains RLOG>ERROR or a
        ' send fails. A failed send leaves through Exit Sub, without the save prompt.
        For index = 0 To 1 Step 0
            'Read data
            'Command message: "#FFRLOG" + Cr
            bytData = System.Text.Encoding.ASCII.GetBytes("#FFRLOG" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                Exit Sub
            End If

            bytData = mHwConfig.CurrentChannel.GetByteData()

            strData = System.Text.Encoding.ASCII.GetString(bytData)
            If strData.Contains("RLOG>ERROR") = True Then
                Exit For
            End If

            ' Each entry goes on a new line, without its first five characters; five is the length
            ' of the RLOG> marker the error test matches. The text therefore starts with a line
            ' break. Moving the caret to the end and calling ScrollToCaret keeps the newest entry
            ' in view.
            txtLogger.Text += vbCrLf
            txtLogger.Text += strData.Substring(5)
            txtLogger.SelectionStart = Len(txtLogger.Text)
            txtLogger.ScrollToCaret()


        Next
        If MessageBox.Show("Read logger state complete. Do you want to save it?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If (svRec.ShowDialog() = DialogResult.OK) Then
                    Dim sr As StreamWriter
                    ' OpenTextFileWriter with append set to False overwrites an existing file of
                    ' that name.
                    sr = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    sr.Write(txtLogger.Text)
                    sr.Close()
                    MessageBox.Show("Save file completely", mSystem.Model_Name)
                End If
            Catch ex As Exception

                MessageBox.Show("Error! " + ex.Message, mSystem.Model_Name)
            Finally
                Me.Cursor = Cursors.Default

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Checks the connection before asking for confirmation, then sends #FFLOC2. Only a reply
    ''' containing LOC2&gt;EMPTY clears txtLogger and reports success; any other reply ends without
    ''' a message.
    ''' </summary>
    Private Sub btnClrLog_Click(sender As Object, e As EventArgs) Handles btnClrLog.Click
        Dim bytData() As Byte
        Dim strData As String

        'Get System Information
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        'Check Channel Object is Nothing
        If (mHwConfig.CurrentChannel Is Nothing) = True Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        'Coonected Channel

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        'Clear all logger state
        If MessageBox.Show("Do you want to clear all logger state?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then


            'Format: #FFLOC2 + vbCr
            bytData = System.Text.Encoding.ASCII.GetBytes("#FFLOC2" + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            'Send message to ML2000
            If mHwConfig.CurrentChannel.SendMessage(bytData) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                Exit Sub
            End If
            'bytData contains the response from ML2000
            bytData = mHwConfig.CurrentChannel.GetByteData()

            strData = System.Text.Encoding.ASCII.GetString(bytData)
            If strData.Contains("LOC2>EMPTY") = True Then
                txtLogger.Text = ""
                MessageBox.Show("Clear all logger state successful", mSystem.Model_Name)
            End If
        End If
    End Sub

#End Region


End Class
