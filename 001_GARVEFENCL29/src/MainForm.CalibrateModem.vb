' Sends ASCII command frames over mHwConfig.CurrentChannel to read and write calibration values
' for a measuring channel, to check the modem's signal and registration, to save settings to flash
' and to run a modem set-up, and it also validates the recording interval times typed into the
' form. Each request follows the same path: build "#FF" plus a four-letter code, a payload and a
' carriage return, set ReceiveTimeout, call SendMessage, then read the reply with GetByteData and
' look for the code followed by ">". Numeric payloads are single bytes or the bytes of Short,
' Integer or Single values passed through ConvByteToAscii, and numeric replies come back through
' ConvValueAsciiToByte and BitConverter. The interval handlers measure each time in seconds after
' the first start time, wrapping past midnight, so that later intervals stay in order within one
' 24-hour cycle.
Imports System.IO
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Manage Modem"
    ''' <summary>
    ''' Reads the minimum raw count for the selected channel and gain and shows it in txtMinRaw; the
    ''' request differs from btnRdMaxRaw_Click only in its "00" suffix.
    ''' </summary>
    Private Sub btnRdMinRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinRaw.Click
        ' An empty gain text stops here before any bytes are built.
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", "Utility")
            Exit Sub
        End If
        ' numChannel counts from 1 while the frame carries a 0-based channel, so channel 3 is sent
        ' as 2.
        Dim Chanel As Byte = CByte(numChannel.Value)
        Chanel -= 1
        ' GetBytes on a Short gives two bytes, and on a little-endian machine the first is the low
        ' byte, so resizing to one keeps the channel number: 2 gives {2, 0} and then {2}.
        Dim Bytes() As Byte = BitConverter.GetBytes(CShort(Chanel))
        Array.Resize(Bytes, 1)
        Dim StrTmp As String = ConvByteToAscii(Bytes)


        ' Gain indexes 0 to 3 are sent as they are and index 4 is sent as 3, so the last two list
        ' items read the same setting; an index of -1 or above 4 shows the prompt and sends
        ' nothing.
        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            Bytes = BitConverter.GetBytes(cbxGain.SelectedIndex)
        ElseIf cbxGain.SelectedIndex = 4 Then
            Bytes = BitConverter.GetBytes(3)
        Else
            MessageBox.Show("Please select gain before value", "Utility")
            Exit Sub
        End If
        ' Integer GetBytes returns four bytes, and only the first, the low byte on little-endian,
        ' is kept.
        Array.Resize(Bytes, 1)
        StrTmp += ConvByteToAscii(Bytes)

        ' For example, channel 1 with gain index 2 gives "#FFRDRW" followed by the text for byte
        ' 0, the text for byte 2, "00" and CR.
        Bytes = Encoding.ASCII.GetBytes("#FFRDRW" & StrTmp & "00" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            ' The reply is read only after SendMessage returned True; a reply without "RDRW>"
            ' leaves txtMinRaw unchanged and shows nothing.
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            If StrTmp.Contains("RDRW>") Then
                ' Characters 5 to 8 follow the five-character "RDRW>" marker, so the marker must
                ' start the reply; a reply shorter than nine characters makes Substring throw.
                Bytes = ConvValueAsciiToByte(StrTmp.Substring(5, 4), 4)
                ' Only the first two converted bytes are read, as a signed 16-bit count, and then
                ' widened to Integer.
                Dim RawVal As Integer = BitConverter.ToInt16(Bytes, 0)
                txtMinRaw.Text = RawVal
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exchange as btnRdMinRaw_Click but with the suffix "01", filling txtMaxRaw.
    ''' </summary>
    Private Sub btnRdMaxRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxRaw.Click
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", "Utility")
            Exit Sub
        End If
        Dim Chanel As Byte = CByte(numChannel.Value)
        Chanel -= 1
        Dim Bytes() As Byte = BitConverter.GetBytes(CShort(Chanel))
        Array.Resize(Bytes, 1)
        Dim StrTmp As String = ConvByteToAscii(Bytes)


        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            Bytes = BitConverter.GetBytes(cbxGain.SelectedIndex)
        ElseIf cbxGain.SelectedIndex = 4 Then
            Bytes = BitConverter.GetBytes(3)
        Else
            MessageBox.Show("Please select gain before value", "Utility")
            Exit Sub
        End If
        Array.Resize(Bytes, 1)
        StrTmp += ConvByteToAscii(Bytes)

        ' "01" here, against "00" in the minimum read, selects which end of the range is returned.
        Bytes = Encoding.ASCII.GetBytes("#FFRDRW" & StrTmp & "01" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            If StrTmp.Contains("RDRW>") Then
                Bytes = ConvValueAsciiToByte(StrTmp.Substring(5, 4), 4)
                Dim RawVal As Integer = BitConverter.ToInt16(Bytes, 0)
                txtMaxRaw.Text = RawVal
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes calibration to the device, with the gain index choosing the command: 0 to 3 send
    ''' "ZESP" with channel and gain, 4 sends "COTR" with the channel plus two Single values from
    ''' txtMinVal and txtMaxVal, and any other index does nothing.
    ''' </summary>
    Private Sub btnCalZeSp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalZeSp.Click
        Dim Chanel As Byte = CByte(numChannel.Value)
        Chanel -= 1
        Dim Bytes() As Byte = BitConverter.GetBytes(CShort(Chanel))
        Array.Resize(Bytes, 1)
        Dim StrTmp As String = ConvByteToAscii(Bytes)
        ' There is no empty-text check here, so with no gain selected (index -1) neither branch
        ' runs and the click has no visible effect.
        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            Bytes = BitConverter.GetBytes(cbxGain.SelectedIndex)
            Array.Resize(Bytes, 1)
            StrTmp += ConvByteToAscii(Bytes)

            ' The ZESP frame carries only the channel and gain texts, with no selector suffix.
            Bytes = Encoding.ASCII.GetBytes("#FFZESP" & StrTmp & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Else
                Bytes = mHwConfig.CurrentChannel.GetByteData()
                StrTmp = Encoding.ASCII.GetString(Bytes)
                If StrTmp.Contains("ZESP>OK") Then
                    MessageBox.Show("Write zero-span comepletely", "Utility")
                End If
            End If
        ElseIf cbxGain.SelectedIndex = 4 Then
            ' Both boxes must parse as numbers before anything is sent.
            If Not IsNumeric(txtMinVal.Text) OrElse Not IsNumeric(txtMaxVal.Text) Then
                MessageBox.Show("Please put number in Min and Max Value", "Utility")
            Else
                Dim fNum As Single = 0
                ' The text is converted to Single implicitly, so a value such as "1.5" becomes the
                ' four IEEE bytes that follow the channel byte.
                fNum = txtMinVal.Text
                Bytes = BitConverter.GetBytes(fNum)
                StrTmp += ConvByteToAscii(Bytes)
                fNum = txtMaxVal.Text
                Bytes = BitConverter.GetBytes(fNum)
                StrTmp += ConvByteToAscii(Bytes)

                ' The payload order is channel byte, then the minimum Single, then the maximum
                ' Single.
                Bytes = Encoding.ASCII.GetBytes("#FFCOTR" & StrTmp & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Else
                    Bytes = mHwConfig.CurrentChannel.GetByteData()
                    StrTmp = Encoding.ASCII.GetString(Bytes)
                    If StrTmp.Contains("COTR>OK") Then
                        MessageBox.Show("Write zero-span comepletely", "Utility")
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the minimum voltage for the channel; unlike the raw reads it sends no gain, and "0000"
    ''' takes the place of the gain and the selector.
    ''' </summary>
    Private Sub btnRdMinVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinVolt.Click
        Dim Chanel As Byte = CByte(numChannel.Value)
        Chanel -= 1
        Dim Bytes() As Byte = BitConverter.GetBytes(CShort(Chanel))
        Array.Resize(Bytes, 1)
        Dim StrTmp As String = ConvByteToAscii(Bytes)

        Bytes = Encoding.ASCII.GetBytes("#FFRDVT" & StrTmp & "0000" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            If StrTmp.Contains("RDVT>") Then
                ' Eight reply characters after "RDVT>" are converted to eight bytes, and ToSingle
                ' uses the first four of them.
                Bytes = ConvValueAsciiToByte(StrTmp.Substring(5, 8), 8)
                Dim fNum As Single = BitConverter.ToSingle(Bytes, 0)
                ' The Single is assigned to Text by implicit conversion, with default formatting.
                txtMinVolt.Text = fNum
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as btnRdMinVolt_Click with the suffix "0001", filling txtMaxVolt.
    ''' </summary>
    Private Sub btnRdMaxVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxVolt.Click
        Dim Chanel As Byte = CByte(numChannel.Value)
        Chanel -= 1
        Dim Bytes() As Byte = BitConverter.GetBytes(CShort(Chanel))
        Array.Resize(Bytes, 1)
        Dim StrTmp As String = ConvByteToAscii(Bytes)

        Bytes = Encoding.ASCII.GetBytes("#FFRDVT" & StrTmp & "0001" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            If StrTmp.Contains("RDVT>") Then
                Bytes = ConvValueAsciiToByte(StrTmp.Substring(5, 8), 8)
                Dim fNum As Single = BitConverter.ToSingle(Bytes, 0)
                txtMaxVolt.Text = fNum
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a fixed "CBAR03" command with no channel or gain, and confirms only on "CBAR&gt;OK".
    ''' </summary>
    Private Sub btnCalPresur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalPresur.Click
        Dim Bytes() As Byte = Encoding.ASCII.GetBytes("#FFCBAR03" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            Dim StrTmp As String = Encoding.ASCII.GetString(Bytes)
            If StrTmp.Contains("CBAR>OK") Then
                MessageBox.Show("Write zero-span comepletely", "Utility")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Powers the modem on with MCTL01, waits for it to report ready, reads the signal (RSGL) and
    ''' the registration (CREG), then powers it off with MCTL00, advancing the progress bar between
    ''' the steps.
    ''' </summary>
    Private Sub btnRdSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdSignal.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        ' Any Throw after MCTL01 jumps to Catch, which sends the closing MCTL00 request.
        Dim bModemOn As Boolean = False
        Try
            progressBar.Value = 0
            ' Progress starts in steps of 8, drops to 2 per status line once the modem answers,
            ' and later rises to 4; PerformStep stops at Maximum, so the bar only approximates
            ' progress until the final success fills it.
            progressBar.Step = 8
            progressBar.Visible = True
            btnRdSignal.Enabled = False
            progressBar.PerformStep()
            Dim Bytes() As Byte = Encoding.ASCII.GetBytes("#FFMCTL01" & vbCr)
            ' The flag is raised before the send, so even a failed MCTL01 send leads Catch to send
            ' MCTL00.
            bModemOn = True

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            Dim StrTmp As String = Encoding.ASCII.GetString(Bytes)
            ' Without "MCTL>OK" the wait loop is skipped and the signal and registration reads
            ' still run, with the step size still at 8.
            If StrTmp.Contains("MCTL>OK") = True Then
                progressBar.PerformStep()
                progressBar.Step = 2
                ' Step 0 never advances i, so the loop ends only on Exit For or a Throw. Each read
                ' waits up to 20000. A read returning False throws, and lines matching
                ' none of the texts are ignored.
                For i = 0 To 1 Step 0
                    mHwConfig.CurrentChannel.ReceiveTimeout = 20000
                    If mHwConfig.CurrentChannel.ReadMessage Then
                        Bytes = mHwConfig.CurrentChannel.GetByteData()
                        StrTmp = Encoding.ASCII.GetString(Bytes)
                        progressBar.PerformStep()
                        ' Each line received advances the bar by 2, and "MODEM READY" adds 4 more
                        ' before leaving the loop.
                        If StrTmp.Contains("MODEM READY") Then
                            progressBar.Step = 4
                            progressBar.PerformStep()
                            Exit For
                        ElseIf StrTmp.Contains("UNABLE TO TURN ON MODEM") Then
                            Throw New Exception("Unable to turn on modem")
                        ElseIf StrTmp.Contains("UNABLE TO DETECT BAUDRATE") Then
                            Throw New Exception("Unable to detect baud rate")
                        ElseIf StrTmp.Contains("DISABLE ECHO FAIL") Then
                            Throw New Exception("Unable to communicate modem")
                        ElseIf StrTmp.Contains("DISABLE ECHO TIME-OUT") Then
                            Throw New Exception("Unable to communicate modem")
                        End If
                    Else
                        Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                    End If
                Next
            End If

            progressBar.PerformStep()
            Bytes = Encoding.ASCII.GetBytes("#FFRSGL" & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            ' Only an explicit "RSGL>ERROR" counts as failure; any other reply is parsed as a
            ' value.
            If StrTmp.Contains("RSGL>ERROR") Then
                Throw New Exception("Unable to read signal")
            End If
            progressBar.PerformStep()
            ' Characters 5 to 12 are taken on the assumption that a five-character prefix comes
            ' before them; a shorter reply throws and lands in Catch, which powers the modem off.
            Bytes = ConvValueAsciiToByte(StrTmp.Substring(5, 8), 8)
            Dim fNum As Single = BitConverter.ToSingle(Bytes, 0)
            ' The value is shown with two decimals, so 17.456 becomes "17.46" in the current
            ' culture's format.
            txtSignal.Text = fNum.ToString("F2")

            progressBar.PerformStep()
            Bytes = Encoding.ASCII.GetBytes("#FFCREG" & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            ' A reply matching none of the three texts leaves txtRegist as it was.
            If StrTmp.Contains("CREG>HOME") Then
                txtRegist.Text = "HOME NETWORK"
            ElseIf StrTmp.Contains("CREG>ROAMING") Then
                txtRegist.Text = "ROAMING"
            ElseIf StrTmp.Contains("CREG>ERROR") Then
                txtRegist.Text = "UNREGISTED"
            End If

            progressBar.PerformStep()
            Bytes = Encoding.ASCII.GetBytes("#FFMCTL00" & vbCr)
            ' The flag is cleared before the send so that, if this closing request fails, Catch
            ' does not send MCTL00 a second time.
            bModemOn = False

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            Bytes = mHwConfig.CurrentChannel.GetByteData()
            StrTmp = Encoding.ASCII.GetString(Bytes)
            ' Success is reported only on "MCTL>OK"; otherwise the method ends silently and
            ' Finally hides the bar.
            If StrTmp.Contains("MCTL>OK") = True Then
                progressBar.Value = progressBar.Maximum
                MessageBox.Show("Read modem completely", "Utility")
            End If
        Catch ex As Exception
            If bModemOn Then
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                ' The result of this closing send is not checked, so its own failure does not
                ' replace the message shown for the original exception.
                mHwConfig.CurrentChannel.SendMessage(Encoding.ASCII.GetBytes("#FFMCTL00" & vbCr))
            End If
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs on every path, so the button is enabled again even after an exception.
            progressBar.Visible = False
            btnRdSignal.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends "SVCR" with no payload; a failed send shows the channel
    ''' error and stops.
    ''' </summary>
    Private Sub btnSvFlsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvFlsh.Click
        If MessageBox.Show("Do you want to save register into flash?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Dim Bytes() As Byte = Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        Bytes = mHwConfig.CurrentChannel.GetByteData()
        Dim StrTmp As String = Encoding.ASCII.GetString(Bytes)
        If StrTmp.Contains("SVCR>OK") Then
            MessageBox.Show("Save Config OK", "Utility")
        End If
    End Sub

#End Region

#Region "Load Modem Firmware"
    ''' <summary>
    ''' Starts the device's modem set-up with "SAPN" and passes its status lines to ShowMessage
    ''' until a line containing "END OF" or a failed read, then offers to save the collected text in
    ''' txtCmdResp to a file.
    ''' </summary>
    Private Sub btnSetupModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The response text and the four status images are cleared first, so the run starts from
        ' an empty display.
        txtCmdResp.Text = ""

        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If MessageBox.Show("Do you want to set up modem?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Dim Bytes() As Byte = Encoding.ASCII.GetBytes("#FFSAPN" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        ' A failed send shows the error but does not stop the method; the reply read next decides
        ' whether to go on.
        If Not mHwConfig.CurrentChannel.SendMessage(Bytes) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        End If

        Bytes = mHwConfig.CurrentChannel.GetByteData()
        Dim StrTmp As String = Encoding.ASCII.GetString(Bytes)
        ' "SAPN>OK" locks btnStartCmd and tlsControl for the length of the run, and each exit from
        ' the loop below enables both again.
        If StrTmp.Contains("SAPN>OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf StrTmp.Contains("SAPN>BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Exit Sub
        Else
            MessageBox.Show("Modem is error", "Utility")
            Exit Sub
        End If

        Dim bSetupModem As Boolean = False
        ' Step 0 keeps i fixed, so only the two Exit For statements end this loop; nothing inside
        ' it throws.
        For i = 0 To 1 Step 0
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage Then
                Bytes = mHwConfig.CurrentChannel.GetByteData()
                StrTmp = Encoding.ASCII.GetString(Bytes)
                ' The completion text is remembered but does not end the loop; reading goes on
                ' until "END OF".
                If StrTmp.Contains("SET UP MODEM COMPLETELY") Then
                    bSetupModem = True
                End If
                ' Every received line is passed on, including the final one.
                ShowMessage(StrTmp)
            Else
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
            ' This is checked after ShowMessage; a failed read has already left the loop, so
            ' StrTmp here is always the line just read.
            If StrTmp.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
        Next
        Dim svMessage As String = ""
        If bSetupModem Then
            svMessage = "Set up modem completely. "
        Else
            svMessage = "Set up modem fail. "
        End If
        ' The save offer appears whether set-up succeeded or failed, and the prompt names the
        ' outcome.
        If MessageBox.Show(svMessage & "Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog() = DialogResult.OK Then
                    ' Append is False, so an existing file is overwritten with the current
                    ' contents of txtCmdResp.
                    Dim file As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    file.Write(txtCmdResp.Text)
                    file.Close()
                    MessageBox.Show("Save file completely", "Utility")
                End If
            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, "Utility")
            Finally
                ' The cursor is restored even if the dialog or the write throws.
                Me.Cursor = Cursors.Default
            End Try


        End If

    End Sub

    'Time start
    Private Sub tmRecStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart2.Validated
        ' Start-time checks apply only in "Multi-Interval" mode and only when interval 2 is in
        ' use, that is, when numTotalRec is at least 2.
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 2 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        ' Times are counted in seconds after midnight to the whole minute, ignoring seconds, and
        ' tmRecStart1 is the reference point for every interval.
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStop1.Value.Hour * 3600 + tmRecStop1.Value.Minute * 60

        ' Any time at or before start 1 counts as the next day: with start 1 at 08:00 (28800), a
        ' stop 1 at 06:00 (21600) becomes 86400 - 28800 + 21600 = 79200, while a stop 1 at 20:00
        ' becomes 43200.
        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
        ' A time equal to start 1 maps to 86400, the very end of the cycle, and not to 0.
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        ' With start 1 at 08:00 and stop 1 at 20:00 (43200), a start 2 at 19:00 gives 39600 and is
        ' rejected, and a start 2 at 06:00 gives 79200 and is accepted; equal values pass.
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            ' A rejected start is replaced by stop 1's hour and minute on today's date, so
            ' interval 2 begins where interval 1 ends.
            tmRecStart2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        ' On every validation, accepted or corrected, a new bitmap sized to picBoxRec is passed to
        ' drawTableRec and then to brushItvRec.
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Same rule for interval 3: tmRecStart3 must not fall before tmRecStop2, measured from start
    ''' 1, and it is checked only when numTotalRec is at least 3.
    ''' </summary>
    Private Sub tmRecStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart3.Validated
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 3 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60

        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            tmRecStart3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Interval 4 check: tmRecStart4 is compared with tmRecStop3, and only when numTotalRec is 4 or
    ''' more.
    ''' </summary>
    Private Sub tmRecStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart4.Validated
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 4 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60

        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            tmRecStart4.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Interval 5 check: tmRecStart5 is compared with tmRecStop4, and only when numTotalRec is 5 or
    ''' more.
    ''' </summary>
    Private Sub tmRecStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart5.Validated
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 5 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60

        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            tmRecStart5.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Interval 6 check: tmRecStart6 is compared with tmRecStop5, and only when numTotalRec is 6 or
    ''' more.
    ''' </summary>
    Private Sub tmRecStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart6.Validated
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 6 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60

        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            tmRecStart6.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    'Time stop
    Private Sub tmRecStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop2.Validated
        ' For a stop time the reference is the start of the same interval: tmRecStop2 must not
        ' come before tmRecStart2 on the cycle that begins at start 1.
        If RecordMode.Text <> "Multi-Interval" Then
            Exit Sub
        End If
        If numTotalRec.Value < 2 Then
            Exit Sub
        End If
        Dim baseSeconds, SecTime, SecPreStop As Integer
        SecTime = 0
        SecPreStop = 0
        baseSeconds = 0
        baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        SecPreStop = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60

        If SecPreStop > baseSeconds Then
            SecPreStop = SecPreStop - baseSeconds
        Else
            SecPreStop = 86400 - baseSeconds + SecPreStop
        End If

        SecTime = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
        If SecTime > baseSeconds Then
            SecTime = SecTime - baseSeconds
        Else
            SecTime = 86400 - baseSeconds + SecTime
        End If
        If SecTime < SecPreStop Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            ' A rejected stop is set to start 2's time, which gives a zero-length interval until
            ' the user changes it.
            tmRecStop2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
        End If
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

#End Region

End Class
