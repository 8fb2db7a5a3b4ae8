' Runs operator commands against a device reached through mHwConfig.CurrentChannel: it sends ASCII
' commands that start with "#FF" and end with a carriage return, then turns the text replies into
' status icons, text boxes or a CSV file. btnStartCmd_Click drives one long create, edit or upload
' session and logs every reply through ShowMessage so the log can be saved afterwards.
' btnRefresh_Click reads live input values and record counts as hex text and decodes them with
' ConvValueAsciiToByte and BitConverter. SaveFileCSV downloads binary records in chunks over the
' USB serial port, writes them as CSV rows, and then uses InsertStringInFile to put a summary at
' the front of the file. Every handler checks that a connected channel exists before it sends
' anything.
Option Strict Off
Option Explicit On

Imports MELVANEX.ABCAlarmGlobal
Imports MELVANEX.ABCPrinter
Imports MELVANEX.ABCCRCTool
Imports MELVANEX.ABCLinkListTool

Imports System.IO.Ports
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends to the session log rather than replacing it, then moves the caret to the end and
    ''' scrolls so the newest reply is visible. Refresh repaints the form at once, because the
    ''' calling handlers keep the UI thread busy in a blocking read loop.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text += msg
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Runs one command session: confirm with the user, send the command, check the first reply for
    ''' OK or BUSY, then read progress lines until an end marker appears. Each line updates four
    ''' stage icons (modem, GPRS, server, last stage) and is added to the log, and at the end the
    ''' user can save the log to a text file.
    ''' </summary>
    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        Dim sRespMsg As String
        Dim RespByte As Byte()
        Dim sndByte As Byte()
        Dim sPopup As String
        Dim bSucc As Boolean

        ' The log and all four stage icons are cleared first, so nothing from an earlier session
        ' stays on screen.
        txtCmdResp.Text = ""

        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        ' mSystem is taken from the binding source here and supplies the caption of every message
        ' box below.
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        ' A missing channel and a channel that is not connected both stop the handler before
        ' anything is sent.
        If IsNothing(mHwConfig.CurrentChannel) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        ' Only the three command texts shown here are handled, matched by substring; any other
        ' selection in cbxCommand leaves the handler without asking the user.
        sPopup = ""
        If cbxCommand.Text.Contains("Create device") = True Then
            sPopup = "Do you want to create device?"
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            sPopup = "Do you want to edit device?"
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            sPopup = "Do you want to upload data?"
        Else
            Exit Sub
        End If

        Dim result As DialogResult
        result = MessageBox.Show(sPopup, mSystem.Model_Name, MessageBoxButtons.YesNo)
        If result = DialogResult.No Then
            Exit Sub
        End If

        ' The ReDim result is replaced in every branch by the encoded command, and the radio
        ' button and check boxes pick one of six command strings.
        ReDim sndByte(1)
        If cbxCommand.Text.Contains("Create device") = True Then
            If radNewTab.Checked = True Then
                If chkBackup.Checked = True Then
                    sndByte = System.Text.Encoding.ASCII.GetBytes("#FFCRBK" & vbCr)
                Else
                    sndByte = System.Text.Encoding.ASCII.GetBytes("#FFCRCL" & vbCr)
                End If
            Else
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFCRNT" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If chkRemain.Checked = True Then
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFEDRM" & vbCr)
            Else
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFEDUR" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            sndByte = System.Text.Encoding.ASCII.GetBytes("#FFUPDT" & vbCr)
        End If

        ' The 1000 ms timeout applies to the immediate reply, which is read from GetByteData right
        ' after SendMessage returns.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If mHwConfig.CurrentChannel.SendMessage(sndByte) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        RespByte = mHwConfig.CurrentChannel.GetByteData
        sRespMsg = System.Text.Encoding.ASCII.GetString(RespByte)

        ' Only a reply containing "OK" starts the session, and the start button and toolbar are
        ' disabled until the session ends; "BUSY" and any other reply end the handler with a
        ' message.
        If sRespMsg.Contains("OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf sRespMsg.Contains("BUSY") Then
            MessageBox.Show("Modem is busy, please start later", mSystem.Model_Name)
            Exit Sub
        Else
            MessageBox.Show("Modem is error", mSystem.Model_Name)
            Exit Sub
        End If

        ' bSucc is only ever set to True, by a completion message inside the loop, so a single
        ' completion line anywhere in the session counts as success.
        bSucc = False

        picModem.Image = My.Resources.Arrow

        ' With Step 0 the counter never advances, so the loop repeats until an Exit For or Exit
        ' Sub below.
        For rCount As Int32 = 0 To 1 Step 0
            ' Each wait for a progress line may take up to 20 seconds.
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000

            If mHwConfig.CurrentChannel.ReadMessage = True Then
                RespByte = mHwConfig.CurrentChannel.GetByteData
                sRespMsg = System.Text.Encoding.ASCII.GetString(RespByte)

                ' The ElseIf chain tests substrings in order and the first match wins, so a line
                ' holding two markers only triggers the earlier one. A stage's OK icon goes with
                ' an arrow on the next stage, and an error icon clears the later stages.
                If sRespMsg.Contains("MODEM IS ON") Then
                    picModem.Image = My.Resources.OK
                    picStGPRS.Image = My.Resources.Arrow
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("UNABLE TO TURN ON MODEM") Then
                    picModem.Image = My.Resources._Error
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains(">> CONNECT GPRS COMPLETELY") Then
                    picStGPRS.Image = My.Resources.OK
                    picStServ.Image = My.Resources.Arrow
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("UNABLE TO DETECT BAUDRATE") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("UNABLE TO DETECT SIM") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("UNABLE TO REGISTER NETWORK") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains(">> CONNECT GPRS FAIL") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains(">> CONNECT GPRS TIME-OUT") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("QUERY REMOTE IP FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("QUERY REMOTE IP TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains(">> CONNECT SERVER COMPLETELY") Then
                    picStServ.Image = My.Resources.OK
                    picStUp.Image = My.Resources.Arrow
                ElseIf sRespMsg.Contains(">> CONNECT SERVER FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains(">> CONNECT SERVER TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf sRespMsg.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("CREATE DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSucc = True
                ElseIf sRespMsg.Contains("NO DATA FROM SERVER") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf sRespMsg.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error
                End If

                ' Every line read is logged, whether or not it matched a marker above.
                ShowMessage(sRespMsg)
            Else
                ' On a failed read the controls are enabled again and the loop ends, but the save
                ' prompt below is still shown.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If

            ' "END OF" ends the loop and leads to the save prompt, while "NO DATA TO UPLOAD"
            ' leaves the handler at once with no prompt. Both checks run on the line just logged.
            If sRespMsg.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            ElseIf sRespMsg.Contains("NO DATA TO UPLOAD") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit Sub
            End If
        Next


        ' The popup text combines the selected command with bSucc; for example, Edit device with
        ' no completion line gives "Edit device fail. Do you want to save it?".
        sPopup = ""

        If cbxCommand.Text.Contains("Create device") = True Then
            If bSucc = True Then
                sPopup = "Create device completely. "
            Else
                sPopup = "Create device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If bSucc = True Then
                sPopup = "Edit device completely. "
            Else
                sPopup = "Edit device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            If bSucc = True Then
                sPopup = "Upload data completely. "
            Else
                sPopup = "Upload data fail. "
            End If
        End If

        result = MessageBox.Show(sPopup & "Do you want to save it?", mSystem.Model_Name, MessageBoxButtons.YesNo)

        If result = DialogResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"

                If svRec.ShowDialog() = DialogResult.OK Then
                    ' The second argument False makes the writer overwrite an existing file, and
                    ' the whole log text is written in one call.
                    Dim objWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    objWriter.Write(txtCmdResp.Text)
                    objWriter.Close()
                    MessageBox.Show("Save file completely", mSystem.Model_Name)
                End If
            Catch ex As System.Exception
                MessageBox.Show("Error! " & ex.Message, mSystem.Model_Name)
            Finally
                ' The wait cursor is reset in Finally, so it also comes back after a save error.
                Me.Cursor = Cursors.Default
            End Try

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Turns each byte into two uppercase hex digits in array order; for example, bytes {1, 255}
    ''' give "01FF".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte As Byte()) As String
        Dim sbAscVal As String = ""
        Dim iTimes As Int32

        For iTimes = 0 To xByte.Length - 1
            sbAscVal = sbAscVal & xByte(iTimes).ToString("X2")
        Next

        ConvByteToAscii = sbAscVal
    End Function

    ''' <summary>
    ''' Parses two hex characters per output byte and always returns xByteLength bytes. When the
    ''' text runs out, the remaining bytes stay 0; for example, "0A1B" with length 3 gives
    ''' {&amp;H0A, &amp;H1B, 0}.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Int32) As Byte()
        Dim i, j, k As Int32
        Dim xByte(xByteLength - 1) As Byte

        For i = 0 To xByteLength - 1
            xByte(i) = 0

            k = (i * 2)

            If k < xAscii.Length Then
                xByte(i) = CType("&H" & xAscii.Substring(k, 2), Byte)
            End If
        Next

        ConvValueAsciiToByte = xByte
    End Function

    ''' <summary>
    ''' Sends two queries in turn: the input values ("#FFRINP") and then the record counts
    ''' ("#FFRNUM"). It decodes each hex reply into the text boxes and finally refreshes the system
    ''' data to show the recording state.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim sRespMsg As String
        Dim RespByte As Byte()
        Dim sndByte As Byte()
        Dim fVals As System.Single
        Dim word As UInt32

        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)

        ' The status timer is paused while this handler uses the channel and is re-enabled when it
        ' ends, so the timer clears "Reading" after a failure too.
        tmrShowSt.Enabled = False
        tlsLabel.Text = "Reading"

        If IsNothing(mHwConfig.CurrentChannel) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            tmrShowSt.Enabled = True
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            tmrShowSt.Enabled = True
            Exit Sub
        End If

        ' The ReDim result is discarded, because the next line assigns the encoded command.
        ReDim sndByte(1)

        sndByte = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & vbCr)

        ' The input query waits up to 5000 ms, while the record-count query below uses 1000 ms.
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000

        If mHwConfig.CurrentChannel.SendMessage(sndByte) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            tmrShowSt.Enabled = True
            Exit Sub
        End If

        RespByte = mHwConfig.CurrentChannel.GetByteData
        sRespMsg = System.Text.Encoding.ASCII.GetString(RespByte)

        ' When the reply has no "RINP>" marker, every input box keeps its old value and the
        ' handler goes on to the count query.
        If sRespMsg.Contains("RINP>") Then
            ' Hex characters expected: 16 for the battery and ambient floats, plus 8 (one 4-byte
            ' float) for each enabled channel. For example, one analog and two digital channels
            ' enabled give 16 + 24 = 40 characters, which is 20 bytes.
            Dim iVals As Int32 = 16
            Dim ByteVals() As Byte
            Dim iCnt As Int32

            For ii As Int32 = 0 To 2 - 1
                mAnalogInfo(3) = CType(bdAnalogs(3).DataSource, bcAnalogInfo)
                Dim i As Integer

                ' When analog 3's Type equals &H64, the channels checked are indices 0 and 2;
                ' otherwise they are 0 and 1. The same mapping is repeated in the decode loop so
                ' both loops agree on which floats are present.
                If mAnalogInfo(3).Type = &H64 Then
                    i = ii * 2
                Else
                    i = ii
                End If

                If mAnalogInfo(i).Control = 1 Then
                    iVals = iVals + 8
                End If
            Next

            For dd As Int32 = 0 To 2 - 1
                If mDigitalInfo(dd).Control = 1 Then
                    iVals = iVals + 8
                End If
            Next

            ' The hex text is taken from character 5 onward, just past a leading "RINP>".
            ByteVals = ConvValueAsciiToByte(sRespMsg.Substring(5, iVals), iVals)

            iCnt = 0

            ' Floats are read in a fixed order, enabled analog channels first and then enabled
            ' digital channels, with iCnt moving 4 bytes per value. Disabled channels use no bytes
            ' and show "Disable"; the display box is indexed by aa even when the Control check
            ' uses the mapped index.
            For aa As Int32 = 0 To 2 - 1
                mAnalogInfo(3) = CType(bdAnalogs(3).DataSource, bcAnalogInfo)
                Dim aVal As Integer

                If mAnalogInfo(3).Type = &H64 Then
                    aVal = aa * 2
                Else
                    aVal = aa
                End If

                If mAnalogInfo(aVal).Control = 1 Then
                    fVals = System.BitConverter.ToSingle(ByteVals, iCnt)
                    txtAiVals(aa).Text = fVals.ToString(Format_Point(Convert.ToInt32(numAiPoints(aa).Value)))
                    iCnt = iCnt + 4
                Else
                    txtAiVals(aa).Text = "Disable"
                End If
            Next

            For dd As Int32 = 0 To 2 - 1
                If mDigitalInfo(dd).Control = 1 Then
                    fVals = System.BitConverter.ToSingle(ByteVals, iCnt)
                    txtDiVals(dd).Text = fVals.ToString(Format_Point(Convert.ToInt32(numDiPoints(dd).Value)))
                    iCnt = iCnt + 4
                Else
                    txtDiVals(dd).Text = "Disable"
                End If
            Next

            ' The two floats that always follow the channel values are shown with 3 and 2 decimal
            ' places; in the 20-byte example above they sit at offsets 12 and 16.
            fVals = System.BitConverter.ToSingle(ByteVals, iCnt)
            txtBattVal.Text = fVals.ToString(Format_Point(3))
            iCnt = iCnt + 4
            fVals = System.BitConverter.ToSingle(ByteVals, iCnt)
            txtAmbtVal.Text = fVals.ToString(Format_Point(2))
            iCnt = iCnt + 4
        End If

        sndByte = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        If mHwConfig.CurrentChannel.SendMessage(sndByte) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            tmrShowSt.Enabled = True
            Exit Sub
        End If

        RespByte = mHwConfig.CurrentChannel.GetByteData
        sRespMsg = System.Text.Encoding.ASCII.GetString(RespByte)

        If sRespMsg.Contains("RNUM>") Then
            ' 16 hex characters decode to 8 bytes, which hold two 32-bit unsigned counts at
            ' offsets 0 and 4.
            Dim ByteVals() As Byte = ConvValueAsciiToByte(sRespMsg.Substring(5, 16), 16)

            word = System.BitConverter.ToUInt32(ByteVals, 0)
            txtNumRec.Text = word.ToString
            word = System.BitConverter.ToUInt32(ByteVals, 4)
            txtMaxRec.Text = word.ToString
        End If

        tlsLabel.Text = "Monitor data completely"

        ' Record_Status is read only after these three calls, so any value they load shows up in
        ' txtRecState.
        mHwConfig.DoRegProg("ReadSystem", "")
        mHwConfig.UpdateObjectData()
        RefreshAllBindingSource()

        If BscSystemInfo.DataSource.Record_Status = 0 Then
            txtRecState.Text = "Disabled"
        Else
            txtRecState.Text = "Enabled"
        End If

        ' This is the only normal path that re-enables the timer; every early exit above
        ' re-enables it on its own.
        tmrShowSt.Enabled = True

    End Sub

    ''' <summary>
    ''' Inserts text into an existing file by pushing the following bytes forward one block at a
    ''' time, where a block is as long as the inserted text. For example, inserting "XY" at 0 in
    ''' "ABCDEF" writes "XY" and carries "AB", then writes "AB" and carries "CD", and so on, giving
    ''' "XYABCDEF".
    ''' </summary>
    Public Sub InsertStringInFile(ByVal fileName As String, ByVal insertString As String, ByVal insertPosition As Int32)
        Using fs As New FileStream(fileName, FileMode.Open)
            ' Each character becomes one byte through Asc, and buffer is a zeroed array of the
            ' same length that holds the bytes about to be overwritten.
            Dim bytesToInsert As Byte() = insertString.Select(Function(ch) CType(Asc(ch), Byte)).ToArray
            Dim buffer As Byte() = insertString.Select(Function(ch) CType(0, Byte)).ToArray
            Dim count As Integer = bytesToInsert.Length
            Dim bytesRead As Integer

            ' Each pass saves the block at insertPosition, writes the pending block in its place,
            ' and makes the saved block the next one to write.
            Do While insertPosition < fs.Length
                fs.Position = insertPosition
                bytesRead = fs.Read(buffer, 0, count)

                fs.Position = insertPosition
                fs.Write(bytesToInsert, 0, count)

                Array.Copy(buffer, bytesToInsert, count)
                insertPosition += count
            Loop

            ' The stream is positioned just past the last block written, so this appends the final
            ' carried bytes, using bytesRead to cover a short last read.
            fs.Write(buffer, 0, bytesRead)
            fs.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Downloads total records into a new CSV file, then puts a summary section at the front of the
    ''' file. It returns True on success; on failure it returns False and puts the message in
    ''' strResp through the ByRef argument.
    ''' </summary>
    Private Function SaveFileCSV(ByVal FileName As String, ByRef strResp As String, ByVal total As Int32) As Boolean
        Dim fs As System.IO.FileStream = Nothing

        Try
            Dim ByteBuff(255) As Byte
            Dim RespByte(255) As Byte

            Dim byteVals(3) As Byte
            ' The command carries the 32-bit value 0 as eight hex digits in BitConverter's byte
            ' order. A reply containing "BINM>ERROR" stops the download before any file is
            ' created.
            byteVals = System.BitConverter.GetBytes(0)

            Dim hexText As String = ConvByteToAscii(byteVals)

            Dim sndByte As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFBINM" & hexText & vbCr)
            Dim sRespMsg As String

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(sndByte) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If

            Dim replyBytes As Byte() = mHwConfig.CurrentChannel.GetByteData
            sRespMsg = System.Text.Encoding.ASCII.GetString(replyBytes)

            If sRespMsg.Contains("BINM>ERROR") = True Then
                strResp = "Index of record is error"
                Return False
            End If

            ' FileMode.Create truncates an existing file, so a failed run can leave a partial file
            ' behind.
            fs = System.IO.File.Open(FileName, FileMode.Create)

            Dim strLine As String = ""
            Dim aiMax(1), aiMin(1) As Single
            Dim diVal(1) As Single
            Dim diOn(1), diOff(1) As Int32
            Dim iMonth, iDay, iYear As Int32

            ' The header row and every data row only include channels whose check boxes are
            ' ticked, and all lines end with a bare carriage return.
            strLine = "DATE,TIME"

            For ii As Int32 = 0 To 2 - 1
                If chkAiCtrls(ii).Checked = True Then
                    strLine = strLine & "," & txtAiNames(ii).Text
                End If
            Next

            For i As Int32 = 0 To 2 - 1
                If chkDiCtrls(i).Checked = True Then
                    strLine = strLine & "," & txtDiNames(i).Text
                End If
            Next

            strLine = strLine & vbCr

            ' Each line is ASCII-encoded into RespByte, copied into ByteBuff and written using the
            ' string length as the byte count.
            System.Text.Encoding.ASCII.GetBytes(strLine, 0, strLine.Length, RespByte, 0)
            Array.ConstrainedCopy(RespByte, 0, ByteBuff, 0, strLine.Length)
            fs.Write(ByteBuff, 0, strLine.Length)

            Dim iRecNum As Int32 = 0
            Dim iDeltaByte As Int32 = 0
            Dim nBytes As Object

            progressBar.Value = 0
            progressBar.Visible = True

            Dim iReadNum As Int32 = 0
            Dim iTotal As Int32 = total

            ' Bytes per record: 7 fixed bytes (2-byte year, month, day and three time fields) plus
            ' 4 for each checked channel. For example, one analog and one digital channel give 15
            ' bytes, and 100 records give nBytes = 1500.
            iDeltaByte = 3 + 2 + 2

            For ii As Int32 = 0 To 2 - 1
                If chkAiCtrls(ii).Checked = True Then
                    iDeltaByte = iDeltaByte + 4
                End If
            Next

            For i As Int32 = 0 To 2 - 1
                If chkDiCtrls(i).Checked = True Then
                    iDeltaByte = iDeltaByte + 4
                End If
            Next

            nBytes = total * iDeltaByte

            Do
                Dim iReadTotal As UInt16
                ' Requests are limited to 32768 records each. For example, 40000 records are
                ' fetched as 32768 (hex "8000") and then 7232 (hex "1C40").
                If iTotal > 32768 Then
                    iReadTotal = 32768
                Else
                    iReadTotal = iTotal
                End If

                hexText = iReadTotal.ToString("X4")

                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" & hexText & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000

                Dim nLength As Int32
                Dim waitloop As Boolean = True
                Dim iCnt As Int32 = 0
                Dim blockBytes As Byte()
                nLength = iReadTotal * iDeltaByte

                ' The channel is used directly as a bcChannelUSB serial port; any other channel
                ' type throws and ends up in the Catch. Unread bytes are discarded first so they
                ' cannot be counted as part of this block.
                With CType(mHwConfig.CurrentChannel, MELVANEX.bcChannelUSB)
                    If .COMPort.BytesToRead > 0 Then
                        .COMPort.ReadExisting()
                    End If

                    .COMPort.Write(sndByte, 0, sndByte.Length)

                    ' ReDim with upper bound nLength allocates nLength + 1 bytes, so the reads
                    ' below, which stop at exactly nLength, always fit.
                    ReDim blockBytes(nLength)
                    Dim nByte As Int32

                    ' This keeps reading whatever has arrived until exactly nLength bytes of this
                    ' block are buffered, and throws when no byte arrives within 1000 ms.
                    Dim lastDataTime As DateTime = DateTime.Now
                    Do While waitloop = True
                        nByte = .COMPort.BytesToRead
                        nByte = .COMPort.Read(blockBytes, iCnt, nByte)
                        If nByte > 0 Then
                            lastDataTime = DateTime.Now
                        ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                            Throw New System.Exception("Download timeout")
                        End If
                        iCnt = iCnt + nByte
                        iReadNum = iReadNum + nByte
                        ' The progress value scales bytes received over the whole download; in the
                        ' 1500-byte example, 750 bytes received gives half of progressBar.Maximum.
                        progressBar.Value = (iReadNum * progressBar.Maximum) / nBytes
                        tlsLabel.Text = "Download " & iReadNum.ToString & " of " & nBytes.ToString & " Bytes"
                        Me.Refresh()

                        If iCnt = nLength Then
                            waitloop = False
                        End If
                    Loop
                End With

                Dim cnt As Int32 = 0
                Dim fVals As Single
                Dim iVals As Int32


                ' Decodes the block record by record with cnt as the byte offset, and the field
                ' order must match the 7 + 4 per channel layout used for iDeltaByte.
                While iReadTotal > 0
                    iYear = System.BitConverter.ToUInt16(blockBytes, cnt)
                    cnt = cnt + 2
                    iMonth = blockBytes(cnt)
                    cnt = cnt + 1
                    iDay = blockBytes(cnt)
                    cnt = cnt + 1
                    ' Dates come out as day/month/year with two-digit day and month; for example,
                    ' year 2024, month 3, day 5 gives "05/03/2024,", and time bytes 9, 7, 0 then
                    ' give "09:07:00".
                    strLine = iDay.ToString("00") & "/" & iMonth.ToString("00") & "/" & CType(iYear, String) & ","
                    iVals = blockBytes(cnt)
                    cnt = cnt + 1
                    strLine = strLine & iVals.ToString("00") & ":"
                    iVals = blockBytes(cnt)
                    cnt = cnt + 1
                    strLine = strLine & iVals.ToString("00") & ":"
                    iVals = blockBytes(cnt)
                    cnt = cnt + 1
                    strLine = strLine & iVals.ToString("00")

                    For ii As Int32 = 0 To 2 - 1
                        If chkAiCtrls(ii).Checked = True Then
                            fVals = System.BitConverter.ToSingle(blockBytes, cnt)
                            strLine = strLine & "," & fVals.ToString(Format_Point(Convert.ToInt32(numAiPoints(ii).Value)))

                            ' The first record seeds both maximum and minimum, so the comparisons
                            ' below only widen the range.
                            If iRecNum = 0 Then
                                aiMax(ii) = fVals
                                aiMin(ii) = fVals
                            End If

                            If (fVals > aiMax(ii)) Then
                                aiMax(ii) = fVals
                            End If

                            If (fVals < aiMin(ii)) Then
                                aiMin(ii) = fVals
                            End If

                            cnt = cnt + 4
                        End If
                    Next

                    For i As Int32 = 0 To 2 - 1
                        If chkDiCtrls(i).Checked = True Then
                            fVals = System.BitConverter.ToSingle(blockBytes, cnt)
                            strLine = strLine & "," & fVals.ToString(Format_Point(Convert.ToInt32(numDiPoints(i).Value)))

                            ' Counter channels add up their values, and status channels count zero
                            ' readings as off and any other value as on; these totals feed the
                            ' summary.
                            If radDiCounters(i).Checked = True Then
                                diVal(i) = diVal(i) + fVals
                            Else
                                If radDiStatuses(i).Checked Then
                                    If fVals = 0 Then
                                        diOff(i) = diOff(i) + 1
                                    Else
                                        diOn(i) = diOn(i) + 1
                                    End If
                                End If
                            End If
                            cnt = cnt + 4
                        End If
                    Next

                    strLine = strLine & vbCr
                    System.Text.Encoding.ASCII.GetBytes(strLine, 0, strLine.Length, RespByte, 0)
                    Array.ConstrainedCopy(RespByte, 0, ByteBuff, 0, strLine.Length)
                    fs.Write(ByteBuff, 0, strLine.Length)

                    iTotal = iTotal - 1
                    iReadTotal = iReadTotal - 1
                    iRecNum = iRecNum + 1

                    ' Exit Do leaves the outer chunk loop, which has no condition of its own and
                    ' ends only here or through an exception.
                    If iRecNum >= total Then
                        Exit Do
                    End If
                End While
            Loop

            ' The stream must be closed before InsertStringInFile opens the same file again.
            fs.Close()

            ' The summary lists the record count, then analog maximum and minimum, then digital
            ' totals or on/off counts, each section only when at least one channel of that kind is
            ' ticked.
            strLine = "Number of Record:," & total.ToString & vbCr & vbCr

            If chkAiCtrls(0).Checked = True OrElse chkAiCtrls(1).Checked = True Then
                strLine = strLine & "Analog Value" & vbCr
                strLine = strLine & "Name,Unit,Type,Maximum Record,Minimum Record" & vbCr

                For ii As Int32 = 0 To 2 - 1
                    If chkAiCtrls(ii).Checked = True Then
                        strLine = strLine & txtAiNames(ii).Text & "," & txtAiUnits(ii).Text & ","
                        strLine = strLine & aiTypes(ii).SelectedItem.ToString & ","
                        strLine = strLine & aiMax(ii).ToString(Format_Point(Convert.ToInt32(numAiPoints(ii).Value))) & ","
                        strLine = strLine & aiMin(ii).ToString(Format_Point(Convert.ToInt32(numAiPoints(ii).Value))) & vbCr
                    End If
                Next

                strLine = strLine & vbCr
            End If


            If chkDiCtrls(0).Checked = True OrElse chkDiCtrls(1).Checked = True Then
                strLine = strLine & "Digital Value" & vbCr
                ' The first checked digital channel completes this heading line with its own
                ' column names. A second checked channel adds its column names on a separate line
                ' just before its row.
                strLine = strLine & "Name,Unit,Type,"

                For i As Int32 = 0 To 2 - 1
                    If chkDiCtrls(i).Checked = True Then
                        If radDiCounters(i).Checked = True Then
                            strLine = strLine & "Total" & vbCr
                        Else
                            If radDiStatuses(i).Checked Then
                                strLine = strLine & "Number of On,Number of Off" & vbCr
                            End If
                        End If

                        strLine = strLine & txtDiNames(i).Text & "," & txtDiUnits(i).Text & ","

                        If radDiCounters(i).Checked = True Then
                            strLine = strLine & "Counter,"
                            strLine = strLine & diVal(i).ToString(Format_Point(Convert.ToInt32(numDiPoints(i).Value))) & vbCr
                        Else
                            If radDiStatuses(i).Checked Then
                                strLine = strLine & "Status,"
                                strLine = strLine & diOn(i).ToString & "," & diOff(i).ToString & vbCr

                            End If
                        End If
                    End If
                Next

                strLine = strLine & vbCr
            End If

            ' Inserting at position 0 puts the summary ahead of the CSV header and data rows.
            InsertStringInFile(FileName, strLine, 0)

            Return True

        Catch ex As System.Exception

            ' fs is still Nothing if the failure came before the file was opened, so it is only
            ' closed when it was created.
            If Not IsNothing(fs) Then
                fs.Close()
            End If

            strResp = ex.Message
            Return False

        End Try

    End Function

End Class
