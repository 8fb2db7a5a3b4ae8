' Runs commands on a device over the USB channel in mHwConfig.CurrentChannel and shows the results
' on the main form. One handler sends a create, edit or upload command, follows the device's
' status reports and sets four progress pictures. The other path reads live input values and
' record counts. Commands are ASCII strings that start with "#FF" and end in a carriage return.
' Read replies carry hex text, which the helper functions turn into bytes for BitConverter to
' decode. Each path needs the channel connected, and each sets a receive timeout and clears the
' receive buffer before it sends, so a reply is not mixed with earlier bytes.
Imports System.IO
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one server command from start to end: confirm it, send it, check the acknowledgement,
    ''' then follow the status blocks until an end marker, silence or an error, and finally offer to
    ''' save the response text. The start button and toolstrip are disabled once the device accepts
    ''' the command, and every exit through EndCmd enables them again.
    ''' </summary>
    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        ' Clears the earlier output and all four status pictures, so a new run starts blank even
        ' if it stops at the connection check.
        txtCmdResp.Text = ""
        txtCmdResp.SelectionStart = txtCmdResp.Text.Length
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        'Check USB Port is connected
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected", "Utility")
                Exit Sub
            End If
        End If

        'Declare variable
        Dim xCmd As String = ""
        Dim xRes As String = ""
        Dim xQuest As String = ""

        'Select command
        If cbxCommand.Text.Contains("Create device") Then
            xQuest = "Do you want to create device?"
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            xQuest = "Do you want to edit device?"
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            xQuest = "Do you want to upload data?"
        Else
            ' Command text that matches none of the three commands jumps to EndCmd without sending
            ' anything.
            GoTo EndCmd
        End If

        'Confirm command
        If MessageBox.Show(xQuest, "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            GoTo EndCmd
        End If

        'Select sub command
        If cbxCommand.Text.Contains("Create device") Then
            ' For Create device, the new-table radio with the backup box gives #FFCRBK, the radio
            ' without it gives #FFCRCL, and no radio gives #FFCRNT. Edit device sends #FFEDUR when
            ' chkRemain is checked and #FFEDRM when it is not.
            If radNewTab.Checked = True Then
                If chkBackup.Checked = True Then
                    xCmd = "#FFCRBK" & vbCr
                Else
                    xCmd = "#FFCRCL" & vbCr
                End If
            Else
                xCmd = "#FFCRNT" & vbCr
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If chkRemain.Checked = True Then
                xCmd = "#FFEDUR" & vbCr
            Else
                xCmd = "#FFEDRM" & vbCr
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            xCmd = "#FFUPDT" & vbCr
        End If

        'Send command
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.SendTimeout = 100
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If mHwConfig.CurrentChannel.SendString(xCmd, vbCr) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            GoTo EndCmd
        End If

        'Receive ACK
        xRes = mHwConfig.CurrentChannel.GetString

        ' "OK" anywhere in the reply is tested before "BUSY", so it wins. For a reply such as
        ' "X>OK" & vbCr & "rest", IndexOf finds the '>', and adding 4 skips '>', 'O', 'K' and the
        ' CR, leaving "rest". If that exact sequence is missing, the reply is kept whole.
        If xRes.Contains("OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
            Dim xPos As Integer = 0
            xPos = xRes.IndexOf(">OK" & vbCr)
            If xPos >= 0 Then
                xPos = xPos + 4
                xRes = xRes.Remove(0, xPos)
            End If
        ElseIf xRes.Contains("BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            GoTo EndCmd
        Else
            MessageBox.Show("Modem is error", "Utility")
            GoTo EndCmd
        End If

        Dim xComplete As Boolean = False

        picModem.Image = My.Resources.Arrow
        ' Drops a line ending left at the start of the acknowledgement remainder, so the displayed
        ' log does not start with a blank line.
        If xRes.StartsWith(vbCrLf) Then
            xRes = xRes.Remove(0, 2)
        End If

        'Receive status & data
        Dim xRecData As String = ""
        ' xTotalData gathers everything for display and starts with the acknowledgement remainder.
        ' xCheckData holds text not yet matched and starts empty, so the remainder is shown but
        ' not tested for status phrases.
        Dim xTotalData As String = xRes
        Dim xCheckData As String = ""
        ' xTimeout is both the receive timeout for each pass and a countdown that loses 100 for
        ' each failed read. It starts at 20000 and is reset to 10000 by most recognised statuses,
        ' so from 10000 it takes 100 failed reads in a row to end the wait. Every value is a
        ' multiple of 100, so the UInt32 reaches exactly 0.
        Dim xTimeout As UInt32 = 20000
        Try
            Do
                mHwConfig.CurrentChannel.ReceiveTimeout = xTimeout
                ' When one read delivered more than one block, the leftover block is handled on
                ' the next pass without a new read, so blocks are neither merged nor delayed.
                Dim xPending As Boolean = xCheckData.Contains(vbCrLf & vbCrLf)
                If xPending OrElse mHwConfig.CurrentChannel.ReadString(vbCrLf) = True Then
                    If Not xPending Then
                        xRecData = mHwConfig.CurrentChannel.GetString
                        xTotalData = xTotalData & xRecData
                        xCheckData = xCheckData & xRecData
                    End If
                    If xCheckData.Contains(vbCrLf & vbCrLf) Then
                        ' Only the first complete block per read is cut out, delimiter included.
                        ' Any further block stays in xCheckData and is matched on the next pass,
                        ' before another read.
                        Dim xPos As Integer = xCheckData.IndexOf(vbCrLf & vbCrLf) + 4
                        ' Example: with xCheckData = "A" & vbCrLf & vbCrLf & "B", IndexOf returns
                        ' 1 and adding 4 gives 5. xRes becomes "A" plus both line endings, and "B"
                        ' is kept for later.
                        xRes = xCheckData.Substring(0, xPos)
                        xCheckData = xCheckData.Remove(0, xPos)
                    Else
                        ' A read that gave a line but no complete block matches no phrase, so only
                        ' the displayed text is refreshed.
                        xRes = ""
                    End If

                    ' The pictures track four stages: modem, GPRS, server and upload. A stage's
                    ' success marks it OK and points the Arrow at the next stage. An error marks
                    ' that stage and clears the later ones. The first phrase in this chain that
                    ' matches decides the whole block, so the order of tests matters when a block
                    ' holds more than one phrase.
                    If xRes.Contains("MODEM IS ON") Then
                        picModem.Image = My.Resources.OK
                        picStGPRS.Image = My.Resources.Arrow
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("WAITING FOR TURN ON MODEM") Then
                        picModem.Image = My.Resources.Arrow
                        picStGPRS.Image = Nothing
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("RESTART MODEM") Then
                        picModem.Image = My.Resources.Arrow
                        picStGPRS.Image = Nothing
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("UNABLE TO TURN ON MODEM") Then
                        picModem.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("CONNECT GPRS COMPLETELY") Then
                        picStGPRS.Image = My.Resources.OK
                        picStServ.Image = My.Resources.Arrow
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("UNABLE TO DETECT BAUDRATE") Then
                        picStGPRS.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("UNABLE TO DETECT SIM") Then
                        picStGPRS.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("UNABLE TO REGISTER NETWORK") Then
                        picStGPRS.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains(">> CONNECT GPRS FAIL") Then
                        picStGPRS.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains(">> CONNECT GPRS TIME-OUT") Then
                        picStGPRS.Image = My.Resources._Error
                        picStServ.Image = Nothing
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("QUERY REMOTE IP FAIL") Then
                        picStServ.Image = My.Resources._Error
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("QUERY REMOTE IP TIME-OUT") Then
                        picStServ.Image = My.Resources._Error
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("CONNECT SERVER COMPLETELY") Then
                        picStServ.Image = My.Resources.OK
                        picStUp.Image = My.Resources.Arrow
                        xTimeout = 10000
                    ElseIf xRes.Contains("CONNECT SERVER FAIL") Then
                        picStServ.Image = My.Resources._Error
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("CONNECT SERVER TIME-OUT") Then
                        picStServ.Image = My.Resources._Error
                        picStUp.Image = Nothing
                        xTimeout = 10000
                    ElseIf xRes.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        ' Only the completion phrases set xComplete, and a later upload or server
                        ' error clears it. It decides whether the final message says "completely"
                        ' or "fail".
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("CREATE DEVICE COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("EDIT DEVICE COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("RECORDS COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("UPLOAD CONFIG COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                    ElseIf xRes.Contains("UPLOAD LOGFILE COMPLETELY") Then
                        picStUp.Image = My.Resources.OK
                        xComplete = True
                        xTimeout = 10000
                    ElseIf xRes.Contains("NO DATA FROM SERVER") Then
                        ' Each upload-stage error resets xComplete. A failure reported after an
                        ' earlier completion therefore gives the "fail" result message.
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("PATH FILE IS NOT FOUND") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("SERVER IS FORBIDDEN") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("SERVER IS UNAVAILABLE") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("REDIRECT ERROR") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("SEND DATA FAIL") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("SEND DATA TIME-OUT") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("GROUP NAME IS WRONG") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("GROUP KEY IS WRONG") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("DEVICE IS NOT FOUND") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("CHECK SUM ERROR") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("TAG IS NOT MATCHED") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("DOWNLOAD CONFIG FAIL") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("HTTP ERROR") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    ElseIf xRes.Contains("SCRIPT ERROR") Then
                        picStUp.Image = My.Resources._Error
                        xComplete = False
                        xTimeout = 10000
                    End If

                    'Show mess
                    ShowMessage(xTotalData)
                    Application.DoEvents()
                Else
                    ' A failed read costs 100 from the budget. At 0 the channel's receive timeout
                    ' is left at 1 and the handler leaves through EndCmd, which skips the save
                    ' prompt.
                    xTimeout = xTimeout - 100
                    If xTimeout = 0 Then
                        mHwConfig.CurrentChannel.ReceiveTimeout = 1
                        GoTo EndCmd
                    End If
                End If

                'Judge end log
                If xCheckData.Contains("END OF") AndAlso Not xCheckData.Remove(xCheckData.IndexOf("END OF")).Contains(vbCrLf & vbCrLf) Then
                    btnStartCmd.Enabled = True
                    tlsControl.Enabled = True

                    Exit Do
                ElseIf xCheckData.Contains("NO DATA TO UPLOAD") Then
                    btnStartCmd.Enabled = True
                    tlsControl.Enabled = True

                    GoTo EndCmd
                End If
            Loop Until xTimeout = 0
        Catch ex As Exception
            GoTo EndCmd
        End Try

        'Select message
        Dim xResult As String = ""
        ' Only the "END OF" exit reaches this point. The message depends on the command text and
        ' on the last value xComplete took.
        If cbxCommand.Text.Contains("Create device") Then
            If xComplete = True Then
                xResult = "Create device completely. "
            Else
                xResult = "Create device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If xComplete = True Then
                xResult = "Edit device completely. "
            Else
                xResult = "Edit device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            If xComplete = True Then
                xResult = "Upload data completely. "
            Else
                xResult = "Upload data fail. "
            End If
        End If

        'Save file
        If MessageBox.Show(xResult & "Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            GoTo EndCmd
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The file gets the contents of txtCmdResp. Passing False to OpenTextFileWriter
            ' overwrites an existing file instead of appending to it.
            svRec.Filter = "Text Files ( *.txt )|*.txt"
            If svRec.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim xStream As StreamWriter

                xStream = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                xStream.Write(txtCmdResp.Text)
                xStream.Close()

                MessageBox.Show("Save file completely", "Utility")
            End If
        Catch ex As Exception
            ' A failed save is reported, and Finally puts the cursor back either way.
            MessageBox.Show("Error! " & ex.Message, "Utility")
        Finally
            Me.Cursor = Cursors.Default
        End Try

' Shared exit for every early stop. It enables the controls again and resets the cursor.
EndCmd:
        btnStartCmd.Enabled = True
        tlsControl.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Array.Reverse works in place and the same array is returned, so the caller's array is
    ''' reversed too.
    ''' </summary>
    Public Function ZaldedorResverseByte(ByVal xByte() As Byte) As Byte()
        Array.Reverse(xByte)
        Return xByte
    End Function

    ''' <summary>
    ''' Writes two uppercase hex digits per byte, in array order. {&amp;H1A, &amp;H02} gives "1A02",
    ''' and an empty array gives "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim xAscii As String = ""
        For i = 0 To xByte.Length - 1 Step 1
            xAscii = xAscii & xByte(i).ToString("X2")
        Next
        Return xAscii
    End Function

    ''' <summary>
    ''' Same as ConvByteToAscii but from the last byte to the first. {&amp;H1A, &amp;H02} gives
    ''' "021A".
    ''' </summary>
    Private Function ConvByteToAsciiSwap(ByVal xByte() As Byte) As String
        Dim xAscii As String = ""
        For i = xByte.Length - 1 To 0 Step -1
            xAscii = xAscii & xByte(i).ToString("X2")
        Next
        Return xAscii
    End Function

    ''' <summary>
    ''' Byte i comes from characters 2i and 2i+1 of the text, and bytes past the end of the text
    ''' stay 0. For example, "1A02" with length 3 gives {&amp;H1A, &amp;H02, 0}. Text of odd length
    ''' makes the last Substring ask for a character that is not there.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xHex As Integer
        Dim xByte(xByteLength - 1) As Byte
        For i As Integer = 0 To xByteLength - 1 Step 1
            xByte(i) = 0
            xHex = i * 2
            If xHex < xAscii.Length Then
                xByte(i) = CByte("&H" & xAscii.Substring(xHex, 2))
            End If
        Next
        Return xByte
    End Function

    ''' <summary>
    ''' Gives the expected reply length in hex characters, not bytes. Counter types 0 and 1 use
    ''' 4-byte counters and any other type uses 8 bytes. Room is left for two counters plus 32 fixed
    ''' bytes, which match the eight Singles that ReadInput decodes outside the tag loop. 4-byte
    ''' counters give (32+8)*2 = 80, and 8-byte counters give 96.
    ''' </summary>
    Private Function GetInputReplyLength(ByVal counterType As Byte) As Integer
        Dim counterBytes As Integer = 4
        If counterType = 0 Then
            counterBytes = 4
        ElseIf counterType = 1 Then
            counterBytes = 4
        Else
            counterBytes = 8
        End If

        Return (32 + (2 * counterBytes)) * 2
    End Function

    ''' <summary>
    ''' Reads the live input values and the record counts into the form. Two exchanges follow the
    ''' record-size query. A failed send shows the channel's error and skips the rest, including the
    ''' status label and timer.
    ''' </summary>
    Private Sub ReadInput()

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected", "Utility")
                Exit Sub
            End If
        End If

        Dim xSendData() As Byte
        Me.Cursor = Cursors.WaitCursor

        'Get config vari
        GetRecordSize()

        'Get input command
        xSendData = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If mHwConfig.CurrentChannel.SendMessage(xSendData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            GoTo EndRead
        End If

        'Process receive data
        Dim xReceiveData() As Byte
        Dim xStringData As String
        xReceiveData = mHwConfig.CurrentChannel.GetByteData
        xStringData = Encoding.ASCII.GetString(xReceiveData)
        Dim xLen As Integer = GetInputReplyLength(gConterDataType)
        ' The hex payload is taken to begin right after a five-character "RINP>" at the start of
        ' the reply. Substring throws if the reply is shorter than 5 + xLen.
        If xStringData.Contains("RINP>") Then
            Dim xByteData() As Byte, xPos As Integer
            Dim xValue As Single
            ' xLen characters are passed with xLen as the byte count, so only the first xLen/2
            ' bytes are filled and the rest stay 0.
            xByteData = ConvValueAsciiToByte(xStringData.Substring(5, xLen), xLen)
            '---- get data ----
            xPos = 0
            ' BitConverter reads in the machine's byte order. The six analog and digital Singles
            ' sit at offsets 0, 4, 8, 12, 16 and 20.
            xValue = BitConverter.ToSingle(xByteData, xPos)

            txtAi1Value.Text = xValue.ToString(Format_Point(numAi1Point.Value))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtAi2Value.Text = xValue.ToString(Format_Point(numAi2Point.Value))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtAi3Value.Text = xValue.ToString(Format_Point(numAi3Point.Value))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtAi4Value.Text = xValue.ToString(Format_Point(numAi4Point.Value))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtDi1Value.Text = xValue.ToString(Format_Point(numDi1Point.Value))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtDi2Value.Text = xValue.ToString(Format_Point(numDi2Point.Value))

            xPos = xPos + 4
            ' Each tag's counter size follows its own data_type: 0 is a UInt32, 1 is a Single, and
            ' anything else is an 8-byte Double. The offset moves on by 4 or 8 to match.
            For i = 0 To __TOTAL_NUM - 1 Step 1
                If CType(bdTagInfo(i).DataSource, bcTagInfo).data_type = 0 Then
                    Dim xDI As UInt32 = 0
                    xDI = BitConverter.ToUInt32(xByteData, xPos)
                    TotalValTxt(i).Text = xDI.ToString(Format_Point(DiPoint(i).Value))
                    xPos = xPos + 4
                ElseIf CType(bdTagInfo(i).DataSource, bcTagInfo).data_type = 1 Then
                    Dim xFloat As Single = 0
                    xFloat = BitConverter.ToSingle(xByteData, xPos)
                    TotalValTxt(i).Text = xFloat.ToString(Format_Point(DiPoint(i).Value))
                    xPos = xPos + 4
                Else
                    Dim xDouble As Double = 0
                    xDouble = BitConverter.ToDouble(xByteData, xPos)
                    TotalValTxt(i).Text = xDouble.ToString(Format_Point(DiPoint(i).Value))
                    xPos = xPos + 8
                End If
            Next

            ' Battery and signal follow the last tag counter, 4 bytes apart.
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtBattVal.Text = xValue.ToString(Format_Point(1))

            xPos = xPos + 4
            xValue = BitConverter.ToSingle(xByteData, xPos)
            txtSignal.Text = xValue.ToString(Format_Point(1))
        End If

        'Get record number
        xSendData = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If mHwConfig.CurrentChannel.SendMessage(xSendData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            GoTo EndRead
        End If

        'Process receive data
        xReceiveData = mHwConfig.CurrentChannel.GetByteData
        xStringData = Encoding.ASCII.GetString(xReceiveData)
        If xStringData.Contains("RNUM>") Then
            Dim xByteData() As Byte, xPos As Integer
            Dim xUInt32 As UInt32
            ' Sixteen hex characters fill 8 of the 16 bytes. These hold two UInt32 values: the
            ' stored record count, then the maximum.
            xByteData = ConvValueAsciiToByte(xStringData.Substring(5, 16), 16)
            '---- get data ----
            xPos = 0
            xUInt32 = BitConverter.ToUInt32(xByteData, xPos)
            txtNumRec.Text = xUInt32.ToString()
            xPos = xPos + 4
            xUInt32 = BitConverter.ToUInt32(xByteData, xPos)
            txtMaxRec.Text = xUInt32.ToString()
        End If

        ' Reached whenever both sends succeed, even if a reply lacked its prefix and no field was
        ' updated.
        tlsLabel.Text = "Monitor data completely"
        tmrShowSt.Enabled = True
EndRead:
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the device for its counter type and maximum record size. On success it stores them in
    ''' gConterDataType and gMax_Rec_Size and returns True. Any failure leaves both globals
    ''' unchanged and returns False.
    ''' </summary>
    Private Function GetRecordSize() As Boolean
        Dim xMaxSize As UInt16 = gMax_Rec_Size
        Dim xType As Byte = gConterDataType

        Dim xSendData() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFRCTY" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        mHwConfig.CurrentChannel.ClearRevBuffer()
        If mHwConfig.CurrentChannel.SendMessage(xSendData) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            GetRecordSize = False
            Exit Function
        End If

        Dim xReceiveData() As Byte
        Dim xStringData As String
        xReceiveData = mHwConfig.CurrentChannel.GetByteData
        xStringData = Encoding.ASCII.GetString(xReceiveData)
        If xStringData.Contains("RCTY>ERROR") = False Then
            ' Keeps the text after the first '>'. With no '>', IndexOf returns -1 and the whole
            ' reply is kept.
            xStringData = xStringData.Substring(xStringData.IndexOf(">") + 1)
            ' At least four characters are needed for two hex bytes. The check comes before the
            ' trailing CR is removed.
            If xStringData.Length >= 4 Then
                If xStringData.EndsWith(vbCr) Then
                    xStringData = xStringData.Remove(xStringData.Length - 1)
                End If

                Dim xData() As Byte
                ' The byte count equals the character count, so half the array stays 0 and only
                ' the first two bytes are used. For example, "0240" gives type 0 and a maximum
                ' size of &H40, which is 64.
                xData = ConvValueAsciiToByte(xStringData, xStringData.Length)
                xType = xData(0)
                ' xMaxSize is a UInt16, but it gets a single byte, so it ranges only from 0 to
                ' 255.
                xMaxSize = xData(1)

                gMax_Rec_Size = xMaxSize
                gConterDataType = xType

                GetRecordSize = True
                Exit Function
            End If
        End If

        GetRecordSize = False
    End Function

    ''' <summary>
    ''' Refresh runs the full read again: the record size, then the input values, then the record
    ''' counts.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReadInput()
    End Sub
End Class
