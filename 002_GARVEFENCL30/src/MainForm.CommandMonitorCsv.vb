' Drives a device over the current USB channel from the form's command monitor page.
' btnStartCmd_Click sends one job command, follows the device's progress lines through four status
' pictures, and can save the response text. btnRefresh_Click polls live channel values and record
' counts as hex replies, and ConvValueAsciiToByte decodes them. SaveFileCSV streams stored records
' over the raw COM port into a CSV file. CreateHeaderWDA builds a fixed-layout binary header from
' the same channel checkboxes, names and decimal settings that SaveFileCSV uses for its columns.
Imports GARVEFEN.RTU.Protocol
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one job in three phases: it sends a command and checks the acknowledgement, then reads
    ''' progress lines until an end line or a read failure, then offers to save the response text.
    ''' The command chosen in cbxCommand, matched by substring, decides both the command sent and
    ''' the wording of the final notice.
    ''' </summary>
    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        ' The four pictures show the stages modem, GPRS, server and upload. Each stage is reset
        ' here so that no marks from an earlier job remain.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
        ' A missing channel and a disconnected channel get the same message, and in both cases
        ' nothing is sent.
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        Dim strNotice As String = ""
        ' A command text that matches none of the three jobs leaves the handler silently, before
        ' any confirmation or send.
        If cbxCommand.Text.Contains("Create device") Then
            strNotice = "Do you want to create device?"
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            strNotice = "Do you want to edit device?"
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            strNotice = "Do you want to upload data?"
        Else
            Exit Sub
        End If
        If MsgBox(strNotice, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim dByte(1) As Byte
        ' Picks one of six fixed command strings, each ending in a carriage return. Create device
        ' depends on radNewTab and chkBackup, and Edit device depends on chkRemain.
        If cbxCommand.Text.Contains("Create device") Then
            If radNewTab.Checked = True Then
                If chkBackup.Checked = True Then
                    dByte = System.Text.Encoding.ASCII.GetBytes("#FFCRBK" & vbCr)
                Else
                    dByte = System.Text.Encoding.ASCII.GetBytes("#FFCRCL" & vbCr)
                End If
            Else
                dByte = System.Text.Encoding.ASCII.GetBytes("#FFCRNT" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If chkRemain.Checked = True Then
                dByte = System.Text.Encoding.ASCII.GetBytes("#FFEDRM" & vbCr)
            Else
                dByte = System.Text.Encoding.ASCII.GetBytes("#FFEDUR" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            dByte = System.Text.Encoding.ASCII.GetBytes("#FFUPDT" & vbCr)
        End If

        ' The acknowledgement read uses the short 1000 timeout. The progress loop later raises it
        ' to 20000 for each line.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(dByte) = False Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
        End If
        ' The acknowledgement is read with GetByteData straight after SendMessage and is matched
        ' by substring, so a reply such as "#OK" also counts as OK.
        dByte = mHwConfig.CurrentChannel.GetByteData()
        Dim strResp As String = System.Text.Encoding.ASCII.GetString(dByte)
        ' Only an OK reply disables btnStartCmd and tlsControl for the length of the job. BUSY and
        ' any other reply leave before the loop, with the controls still enabled.
        If strResp.Contains("OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf strResp.Contains("BUSY") Then
            MsgBox("Modem is busy, please start later")
            Exit Sub
        Else
            MsgBox("Modem is error")
            Exit Sub
        End If
        ' Set by a success line and cleared by a later upload or server error, so the final notice
        ' says "completely" only if no such error followed the last success.
        Dim isJobSuccessful As Boolean = False
        ' The modem stage starts as pending, and the first progress line decides whether it turns
        ' OK or Error.
        picModem.Image = My.Resources.Arrow
        Dim idx As Integer
        ' Step 0 never advances idx, so this loop only ends through Exit For or Exit Sub.
        For idx = 0 To 1 Step 0
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage() Then
                dByte = mHwConfig.CurrentChannel.GetByteData()
                strResp = System.Text.Encoding.ASCII.GetString(dByte)
                ' Each line is tested against the patterns in order and only the first match acts,
                ' so the order of the ElseIf branches matters. A line that matches no pattern
                ' changes no picture but is still passed to ShowMessage.
                If strResp.Contains("MODEM IS ON") Then
                    picModem.Image = My.Resources.OK
                    picStGPRS.Image = My.Resources.Arrow
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("UNABLE TO TURN ON MODEM") Then
                    picModem.Image = My.Resources._Error
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains(">> CONNECT GPRS COMPLETELY") Then
                    picStGPRS.Image = My.Resources.OK
                    picStServ.Image = My.Resources.Arrow
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("UNABLE TO DETECT BAUDRATE") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("UNABLE TO DETECT SIM") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("UNABLE TO REGISTER NETWORK") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains(">> CONNECT GPRS FAIL") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains(">> CONNECT GPRS TIME-OUT") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("QUERY REMOTE IP FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("QUERY REMOTE IP TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strResp.Contains(">> CONNECT SERVER COMPLETELY") Then
                    picStServ.Image = My.Resources.OK
                    picStUp.Image = My.Resources.Arrow
                ElseIf strResp.Contains(">> CONNECT SERVER FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strResp.Contains(">> CONNECT SERVER TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strResp.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("CREATE DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strResp.Contains("NO DATA FROM SERVER") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strResp.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                End If
                ' The line is passed to ShowMessage whether or not a pattern matched.
                ShowMessage(strResp)
            Else
                ' A failed read, for example when no line arrives within the 20000 timeout, ends
                ' the loop. The flow still reaches the save prompt, with isJobSuccessful left as
                ' it was.
                MsgBox(mHwConfig.CurrentChannel.ErrMessage)
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If

            ' This check runs after the line has been handled, so the final line still updates the
            ' pictures and reaches ShowMessage before the loop stops.
            If strResp.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
            ' Unlike END OF, this line leaves the handler entirely, skipping both the notice and
            ' the save prompt.
            If strResp.Contains("NO DATA TO UPLOAD") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit Sub
            End If
        Next

        ' The notice repeats the substring match on cbxCommand. isJobSuccessful stays False unless
        ' a success line was seen and no failure line followed it.
        Dim strNoti As String = ""
        If cbxCommand.Text.Contains("Create device") Then
            If isJobSuccessful = True Then
                strNoti = "Create device completely. "
            Else
                strNoti = "Create device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If isJobSuccessful = True Then
                strNoti = "Edit device completely. "
            Else
                strNoti = "Edit device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            If isJobSuccessful = True Then
                strNoti = "Upload data completely. "
            Else
                strNoti = "Upload data fail. "
            End If
        End If
        ' Declining only skips saving. The pictures and the response text stay as the job left
        ' them.
        If MsgBox(strNoti & "Do you want to save it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim sWrite As System.IO.StreamWriter
                    ' False as the second argument overwrites an existing file rather than
                    ' appending. The saved content is whatever txtCmdResp holds, and that box was
                    ' cleared when the job started.
                    sWrite = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    sWrite.Write(txtCmdResp.Text)
                    sWrite.Close()
                    MsgBox("Save file completely")
                End If
            Catch ex As Exception
                MsgBox("Error! " & ex.Message)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Turns each byte into two uppercase hex digits in array order, so {&amp;H0A, &amp;HFF} gives
    ''' "0AFF". An empty array gives "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim strTemp As String = ""
        Dim idx As Integer
        For idx = 0 To xByte.Length - 1
            strTemp &= xByte(idx).ToString("X2")
        Next
        Return strTemp
    End Function

    ''' <summary>
    ''' Reverse of ConvByteToAscii. It reads two hex digits per byte into an array of exactly
    ''' xByteLength bytes and leaves a byte at zero when the text runs out. For example, ("0AFF", 3)
    ''' gives {&amp;H0A, &amp;HFF, 0}. With an odd-length text, the last single character makes
    ''' Substring throw.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim bytTemp() As Byte
        ReDim bytTemp(xByteLength - 1)
        Dim idxPos As Integer
        Dim idx As Integer
        For idx = 0 To xByteLength - 1
            bytTemp(idx) = 0
            idxPos = idx * 2
            ' The length test only checks where a pair starts, so it cannot guard against a lone
            ' trailing digit.
            If idxPos < xAscii.Length Then
                bytTemp(idx) = CByte("&H" & xAscii.Substring(idxPos, 2))
            End If
        Next
        Return bytTemp
    End Function

    ''' <summary>
    ''' Sends two read commands in turn and fills the monitor text boxes from their hex replies. It
    ''' then reloads the system data through mHwConfig, shows the record state and starts tmrShowSt.
    ''' A failed send stops the handler at that point.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        Dim dByte(1) As Byte
        ' The value read gets a 5000 timeout, and the count read after it gets 1000.
        dByte = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If mHwConfig.CurrentChannel.SendMessage(dByte) = False Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If
        dByte = mHwConfig.CurrentChannel.GetByteData()
        Dim strResp As String = System.Text.Encoding.ASCII.GetString(dByte)
        If strResp.Contains("RINP>") Then
            Dim bytDst() As Byte
            Dim fltTmp As Single
            ' Substring(5, …) skips five characters, the length of "RINP>", so the prefix is
            ' expected at the very start of the reply. The 56 hex characters fill only the first
            ' 28 of the 56 bytes. That covers the seven Singles read at offsets 0 to &H18. A reply
            ' shorter than 61 characters makes Substring throw.
            bytDst = ConvValueAsciiToByte(strResp.Substring(5, 56), 56)
            ' Each value is a 4-byte Single at consecutive offsets: four AI channels, two DI
            ' channels, then the battery.
            fltTmp = BitConverter.ToSingle(bytDst, 0)
            txtAi1Value.Text = fltTmp.ToString(Format_Point(numAi1Point.Value))
            fltTmp = BitConverter.ToSingle(bytDst, 4)
            txtAi2Value.Text = fltTmp.ToString(Format_Point(numAi2Point.Value))
            fltTmp = BitConverter.ToSingle(bytDst, 8)
            txtAi3Value.Text = fltTmp.ToString(Format_Point(numAi3Point.Value))
            fltTmp = BitConverter.ToSingle(bytDst, &HC)
            txtAi4Value.Text = fltTmp.ToString(Format_Point(numAi4Point.Value))

            fltTmp = BitConverter.ToSingle(bytDst, &H10)
            txtDi1Value.Text = fltTmp.ToString(Format_Point(numDi1Point.Value))
            fltTmp = BitConverter.ToSingle(bytDst, &H14)
            txtDi2Value.Text = fltTmp.ToString(Format_Point(numDi2Point.Value))
            fltTmp = BitConverter.ToSingle(bytDst, &H18)
            ' The battery value always uses Format_Point(3), whatever the channel decimal settings
            ' are.
            txtBattVal.Text = fltTmp.ToString(Format_Point(3))
        End If

        dByte = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(dByte) = False Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If
        dByte = mHwConfig.CurrentChannel.GetByteData()
        strResp = System.Text.Encoding.ASCII.GetString(dByte)
        If strResp.Contains("RNUM>") Then
            Dim bytDst() As Byte
            Dim intTmp As UInt32
            ' 16 hex characters fill the first 8 bytes, so the record count and the maximum are
            ' two UInt32 values at offsets 0 and 4.
            bytDst = ConvValueAsciiToByte(strResp.Substring(5, 16), 16)
            intTmp = BitConverter.ToUInt32(bytDst, 0)
            txtNumRec.Text = intTmp.ToString
            intTmp = BitConverter.ToUInt32(bytDst, 4)
            txtMaxRec.Text = intTmp.ToString
        End If

        ' The status text is set whether or not either reply carried its expected prefix.
        tlsLabel.Text = "Monitor data completely"

        ' The reload and binding refresh come before Record_Status is read, so the state shown
        ' comes from the data just reloaded.
        mHwConfig.DoRegProg("ReadSystem", "")
        mHwConfig.UpdateObjectData()
        RefreshAllBindingSource()
        ' Record_Status is read late-bound through DataSource. 0 shows Disabled and any other
        ' value shows Enabled.
        If BscSystemInfo.DataSource.Record_Status = 0 Then
            txtRecState.Text = "Disabled"
        Else
            txtRecState.Text = "Enabled"
        End If
        tmrShowSt.Enabled = True
    End Sub

    ''' <summary>
    ''' Downloads total stored records into a CSV file, starting from record index 0, and returns
    ''' False with the reason in strResp. total must be at least 1, because Exit Do is the only way
    ''' out of the outer loop and it needs recordsWritten to reach total.
    ''' </summary>
    Private Function SaveFileCSV(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        ' Declared outside the Try so that the Catch block can close a file that was already
        ' opened.
        Dim fs As System.IO.FileStream = Nothing
        Try
            Dim bytDst(255) As Byte
            Dim bytTmp(255) As Byte
            Dim hexText As String
            Dim bytIdx(3) As Byte
            ' Index 0 as a 4-byte Integer becomes eight hex digits, so the command sent is
            ' "#FFBINM00000000" plus a carriage return.
            bytIdx = BitConverter.GetBytes(0)
            hexText = ConvByteToAscii(bytIdx)
            Dim dByte() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFBINM" & hexText & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(dByte) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If
            dByte = mHwConfig.CurrentChannel.GetByteData()
            Dim replyText As String = System.Text.Encoding.ASCII.GetString(dByte)
            ' Only this error text from the device is rejected before the CSV file is created. Any
            ' other reply lets the download go on.
            If replyText.Contains("BINM>ERROR") Then
                strResp = "Index of record is error"
                Return False
            End If

            ' FileMode.Create truncates an existing file. The file stays open until the download
            ' finishes or the Catch block closes it.
            fs = IO.File.Open(FileName, System.IO.FileMode.Create)
            Dim i As Integer
            ' The header columns follow the same checkboxes that the record loop tests, so each
            ' row has as many values as the header has names.
            Dim strWrite As String = "DATE,TIME"
            For i = 0 To 3
                If chkAiCtrls(i).Checked = True Then strWrite &= "," & txtAiNames(i).Text
            Next
            For i = 0 To 1
                If chkDiCtrls(i).Checked = True Then strWrite &= "," & txtDiNames(i).Text
            Next
            strWrite &= vbCr

            ' Every line passes through the 256-byte bytTmp and bytDst buffers. A line longer than
            ' 256 ASCII characters makes GetBytes throw, and the function then returns False.
            System.Text.Encoding.ASCII.GetBytes(strWrite, 0, strWrite.Length, bytTmp, 0)
            Array.ConstrainedCopy(bytTmp, 0, bytDst, 0, strWrite.Length)
            fs.Write(bytDst, 0, strWrite.Length)

            Dim recordsWritten As Integer = 0

            progressBar.Value = 0
            progressBar.Visible = True
            ' Each record arrives as 31 bytes. So, for example, 100 records give 3100 expected
            ' bytes, which drive the progress bar and label.
            Dim actBytesTotal As Integer = total * 31
            Dim actBytesCount As Integer = 0

            ' Records are requested in blocks of at most 32768. For 40000 records, the first
            ' request carries "8000" and the second carries "1C40", which is 7232 records.
            Dim recordsLeft As Integer = total
            Do
                Dim dblock As UInt16 = 0
                If recordsLeft > 32768 Then
                    dblock = 32768
                Else
                    dblock = recordsLeft
                End If

                ' X4 gives four hex digits. 32768 is the largest block, and it fits both the
                ' UInt16 and the four digits.
                hexText = dblock.ToString("X4")
                dByte = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" & hexText & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                Dim bytesCount As Integer = dblock * 31

                Dim streamReadFlag As Boolean = True

                Dim totalBytesRcv As Integer = 0

                ' The download talks to COMPort directly instead of going through SendMessage and
                ' GetByteData, so the binary reply is read as it streams in. A channel of any
                ' other type makes CType throw, which ends up in the Catch block.
                Dim tempChannel As bcChannelUSB = CType(mHwConfig.CurrentChannel, bcChannelUSB)

                ' Leftover bytes are discarded before the request, so they are not counted as part
                ' of this block.
                If tempChannel.COMPort.BytesToRead > 0 Then tempChannel.COMPort.ReadExisting()

                tempChannel.COMPort.Write(dByte, 0, dByte.Length)
                ' ReDim gives bytesCount + 1 elements. The loop below stops at exactly bytesCount
                ' bytes, so the last element stays unused, and throws when no byte arrives within
                ' 1000 ms.
                ReDim dByte(bytesCount)
                Dim lastDataTime As DateTime = DateTime.Now

                While streamReadFlag

                    ' Reads only what is already buffered, placing it after the bytes received so
                    ' far. When that is zero the loop just checks the silence timer and polls
                    ' again.
                    Dim bytesRcvCount As Integer = tempChannel.COMPort.BytesToRead

                    bytesRcvCount = tempChannel.COMPort.Read(dByte, totalBytesRcv, bytesRcvCount)
                    If bytesRcvCount > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If
                    totalBytesRcv += bytesRcvCount
                    actBytesCount += bytesRcvCount
                    ' reporting process
                    progressBar.Value = CInt((actBytesCount * progressBar.Maximum) / actBytesTotal)
                    tlsLabel.Text = "Download " & actBytesCount.ToString & " of " & actBytesTotal.ToString & " Bytes"
                    Refresh()

                    ' An exact match on bytesCount ends the read. The buffer holds all dblock
                    ' records before any of them is parsed.
                    If totalBytesRcv = bytesCount Then
                        streamReadFlag = False

                    End If

                End While

                Dim iYear, iTemp As Integer
                Dim iMonth, iDate As Integer
                Dim fTmp As Single
                Dim iPos As Integer = 0
                ' Each record takes 31 bytes: a 2-byte year, then one byte each for month, day,
                ' hour, minute and second, then six 4-byte Singles.
                While dblock > 0
                    ' The output is day/month/year, with day and month padded to two digits. Time
                    ' bytes of 9, 5 and 0 become "09:05:00".
                    iYear = BitConverter.ToUInt16(dByte, iPos)
                    iPos += 2
                    iMonth = dByte(iPos)
                    iPos += 1
                    iDate = dByte(iPos)
                    iPos += 1
                    strWrite = iDate.ToString("00") & "/" & iMonth.ToString("00") & "/" & CStr(iYear) & ","
                    iTemp = dByte(iPos)
                    iPos += 1
                    strWrite = strWrite & iTemp.ToString("00") & ":"
                    iTemp = dByte(iPos)
                    iPos += 1
                    strWrite = strWrite & iTemp.ToString("00") & ":"
                    iTemp = dByte(iPos)
                    iPos += 1
                    strWrite = strWrite & iTemp.ToString("00")

                    ' iPos advances 4 bytes for every channel, even an unchecked one. This keeps
                    ' the 31-byte record stride fixed, while only checked channels produce CSV
                    ' columns.
                    For j = 0 To 3
                        If chkAiCtrls(j).Checked = True Then
                            fTmp = BitConverter.ToSingle(dByte, iPos)
                            strWrite = strWrite & "," & fTmp.ToString(Format_Point(numAiPoints(j).Value))
                        End If
                        iPos = iPos + 4
                    Next
                    For j = 0 To 1
                        If chkDiCtrls(j).Checked = True Then
                            fTmp = BitConverter.ToSingle(dByte, iPos)
                            strWrite = strWrite & "," & fTmp.ToString(Format_Point(numDiPoints(j).Value))
                        End If
                        iPos = iPos + 4
                    Next
                    strWrite &= vbCr
                    ' Rows end with a bare carriage return, like the header, and are written one
                    ' record at a time.
                    System.Text.Encoding.ASCII.GetBytes(strWrite, 0, strWrite.Length, bytTmp, 0)
                    Array.ConstrainedCopy(bytTmp, 0, bytDst, 0, strWrite.Length)
                    fs.Write(bytDst, 0, strWrite.Length)
                    ' dblock counts the records left in this block.
                    recordsLeft -= 1
                    dblock -= 1
                    recordsWritten += 1
                    ' Exit Do leaves both the inner While and the outer Do once total records are
                    ' written. When a block is used up before that, the Do requests the next block
                    ' from recordsLeft.
                    If recordsWritten >= total Then
                        Exit Do
                    End If
                End While
            Loop
            ' Closing here, on success, and in the Catch block covers both exits. The progress bar
            ' is left visible on either path.
            fs.Close()

            Return True
        Catch ex As Exception
            ' Any exception, whether a send error, timeout, cast, parse or file error, becomes a
            ' False result with its message in strResp.
            If IsNothing(fs) = False Then fs.Close()
            strResp = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a binary header into bytDst from offset 0 and returns the number of bytes written.
    ''' Each text field gets a fixed-width slot: its text is written at its own length, but the
    ''' cursor moves by the slot width, so bytes past the text keep what bytDst held. bytDst must be
    ''' large enough, or GetBytes and ConstrainedCopy throw.
    ''' </summary>
    Private Function CreateHeaderWDA(ByVal samp As Integer, ByVal startTime As Date, ByRef bytDst() As Byte) As Integer
        Dim nRet, y As Integer
        nRet = 0
        System.Text.Encoding.ASCII.GetBytes("WISCO", 0, 5, bytDst, nRet) : nRet = nRet + 5
        Array.ConstrainedCopy(New Byte() {1, 0, 0, 65}, 0, bytDst, nRet, 4)
        nRet = nRet + 4
        System.Text.Encoding.ASCII.GetBytes("CL29 ", 0, 5, bytDst, nRet) : nRet = nRet + 5
        Dim strTmp As String = ""
        strTmp = txtVersion.Text
        ' txtVersion takes a 15-byte slot.
        System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 15
        ' Only the low 2 bytes of samp are written, in BitConverter byte order.
        Array.ConstrainedCopy(BitConverter.GetBytes(samp), 0, bytDst, nRet, 2) : nRet = nRet + 2
        ' The start time is stored as second, minute, hour, day and month, one byte each.
        bytDst(nRet) = startTime.Second : nRet = nRet + 1
        bytDst(nRet) = startTime.Minute : nRet = nRet + 1
        bytDst(nRet) = startTime.Hour : nRet = nRet + 1
        bytDst(nRet) = startTime.Day : nRet = nRet + 1
        bytDst(nRet) = startTime.Month : nRet = nRet + 1
        ' The year is stored minus 2000 as one byte, so only years from 2000 to 2255 convert
        ' without overflow.
        y = startTime.Year - 2000
        bytDst(nRet) = y : nRet = nRet + 1

        ' Configured counts the checked channels, at most six. One type byte per checked channel
        ' follows it.
        Dim Configured As UInt16 = 0
        Dim iPoS As UInt16

        For i = 0 To 3
            If chkAiCtrls(i).Checked = True Then Configured = Configured + 1
        Next
        For i = 0 To 1
            If chkDiCtrls(i).Checked = True Then Configured = Configured + 1
        Next
        Array.ConstrainedCopy(BitConverter.GetBytes(Configured), 0, bytDst, nRet, 2) : nRet = nRet + 2
        ' iPoS ends up equal to the number of bytes written after its own field: 26 for the fixed
        ' part, plus 24 per AI, 22 per counter DI and 31 per status DI. For example, two AIs and
        ' one counter DI give 26+24+24+22 = 96.
        iPoS = 26
        For i = 0 To 3
            If chkAiCtrls(i).Checked = True Then
                bytDst(nRet) = 7
                iPoS = iPoS + 24
                nRet = nRet + 1
            End If
        Next
        For i = 0 To 1
            If chkDiCtrls(i).Checked = True Then
                ' A checked DI with neither radio selected still advances nRet by one. That leaves
                ' its type byte unchanged, and it adds nothing to iPoS or to the channel blocks.
                If radDiCounters(i).Checked = True Then
                    bytDst(nRet) = 7
                    iPoS = iPoS + 22
                ElseIf radDiStatuses(i).Checked = True Then
                    bytDst(nRet) = 0
                    iPoS = iPoS + 31
                End If
                nRet = nRet + 1
            End If
        Next
        ' The function returns 41 + (number of checked channels) + iPoS. For the example of two
        ' AIs and one counter DI, that is 41+3+96 = 140.
        Array.ConstrainedCopy(BitConverter.GetBytes(iPoS), 0, bytDst, nRet, 2) : nRet = nRet + 2

        strTmp = txtxxxx.Text
        ' txtxxxx takes a 20-byte slot. It and the next four fields make up the 26 fixed bytes
        ' counted in iPoS.
        System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 20

        bytDst(nRet) = 1 : nRet = nRet + 1

        ' Both BitConverter.GetBytes(0) and GetBytes(1440) give a 4-byte Integer, and only the
        ' first 2 bytes of each are copied.
        Array.ConstrainedCopy(BitConverter.GetBytes(0), 0, bytDst, nRet, 2) : nRet = nRet + 2

        Array.ConstrainedCopy(BitConverter.GetBytes(1440), 0, bytDst, nRet, 2) : nRet = nRet + 2

        bytDst(nRet) = 0 : nRet = nRet + 1

        ' Each checked AI block is 24 bytes: a marker byte 1, a 12-byte name slot, a 10-byte unit
        ' slot and one decimal-places byte.
        For i = 0 To 3
            If chkAiCtrls(i).Checked = True Then
                bytDst(nRet) = 1 : nRet = nRet + 1
                strTmp = txtAiNames(i).Text
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 12

                strTmp = txtAiUnits(i).Text
                System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10

                ' CByte throws if the decimal setting is outside 0 to 255.
                bytDst(nRet) = CByte(numAiPoints(i).Value) : nRet = nRet + 1
            End If
        Next

        For i = 0 To 1
            If chkDiCtrls(i).Checked = True Then
                ' A status DI block is 31 bytes: a marker byte 2, followed by 10-byte slots for
                ' name, on text and off text.
                If radDiStatuses(i).Checked = True Then
                    bytDst(nRet) = 2 : nRet = nRet + 1

                    strTmp = txtDiNames(i).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10

                    strTmp = txtDiOns(i).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10

                    strTmp = txtDiOffs(i).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10
                ElseIf radDiCounters(i).Checked = True Then
                    bytDst(nRet) = 3 : nRet = nRet + 1

                    strTmp = txtDiNames(i).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10

                    strTmp = txtDiUnits(i).Text
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, bytDst, nRet) : nRet = nRet + 10

                    bytDst(nRet) = CByte(numDiPoints(i).Value) : nRet = nRet + 1
                End If
            End If
        Next
        ' nRet counts every slot at its full width, so it is the header length even when the texts
        ' are shorter than their slots.
        Return nRet

    End Function

End Class
