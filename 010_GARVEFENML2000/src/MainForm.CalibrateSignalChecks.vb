' Handles calibration, modem and recording-schedule controls on the main form. Most handlers build
' an ASCII command of "#FF", a four-letter code, optional ASCII-encoded arguments and a carriage
' return. They send it through mHwConfig.CurrentChannel.SendMessage with a ReceiveTimeout of 1000,
' then read the reply with GetByteData and match it by substring, such as "ZESP>OK". Successful
' calibration writes call btnRdAllCal_Click to refresh the displayed values. The modem handlers
' wait for multi-line status reports with a timeout of 20000 per line. The Validated handlers keep
' each multi-interval start and stop in order within one day, measured from the first start, and
' redraw the schedule picture.
Imports System.IO
Imports System.IO.File
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Windows
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes calibration for the selected channel, and the gain combo picks the command. Indices 0
    ''' to 6 send ZESP with the index as one byte. Index 7 sends COTR with the user's min and max
    ''' values as Single. Any other index, such as -1 when nothing is selected, sends nothing.
    ''' </summary>
    Private Sub btnCalZeSp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalZeSp.Click
        Dim mStartAddr() As Byte
        Dim mData() As Byte
        Dim mDataStr As String
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String

        ' In this file mSystem is used only to supply Model_Name as the caption of message boxes.
        mSystem = BscSystemInfo.DataSource
        ' The device channel address is zero-based. On a little-endian host, numChannel 3 becomes
        ' 2, GetBytes(Short) gives {2,0}, and the resize keeps {2}. This assumes numChannel is at
        ' least 1.
        mStartAddr = BitConverter.GetBytes(CShort(Convert.ToByte(numChannel.Value) - CByte(1)))
        Array.Resize(mStartAddr, 1)
        mDataStr = ConvByteToAscii(mStartAddr)

        If (cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 6) Then
            ' GetBytes(Integer) returns 4 bytes, and truncating to one keeps the low byte on a
            ' little-endian host, so index 5 gives {5}. The 0 to 6 range check makes one byte
            ' enough.
            mData = BitConverter.GetBytes(cbxGain.SelectedIndex)
            Array.Resize(mData, 1)
            mDataStr = mDataStr + ConvByteToAscii(mData)
            ' The payload is the channel byte text followed by the gain byte text.
            mSendCmd = Encoding.ASCII.GetBytes("#FFZESP" + mDataStr + ControlChars.Cr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' When the send fails, the channel's ErrMessage is shown and no reply is read.
            If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                Exit Sub
            Else
                ''----Check Receiver-----
                mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                ' A reply without "ZESP>OK" is ignored without any message. The read-back and the
                ' confirmation run only on success.
                If (mRecCmdStr.Contains("ZESP>OK")) Then
                    btnRdAllCal_Click(sender, e)
                    MessageBox.Show("Write zero-span completely", mSystem.Model_Name)
                End If
            End If
        ElseIf (cbxGain.SelectedIndex = 7) Then
            ' IsNumeric guards the CType conversions below, which would throw on non-numeric text.
            If (IsNumeric(txtMinVal.Text) = False OrElse IsNumeric(txtMaxVal.Text) = False) Then
                MessageBox.Show("Please put number in Min and Max Value", mSystem.Model_Name)
                Exit Sub
            End If
            '' put min value
            mData = BitConverter.GetBytes(CType(txtMinVal.Text, Single))
            mDataStr = mDataStr + ConvByteToAscii(mData)

            '' put max value
            mData = BitConverter.GetBytes(CType(txtMaxVal.Text, Single))
            mDataStr = mDataStr + ConvByteToAscii(mData)
            mSendCmd = Encoding.ASCII.GetBytes("#FFCOTR" + mDataStr + ControlChars.Cr)

            ' Sending, failure handling and the success path mirror the gain case, with "COTR>OK"
            ' as the expected reply and the same confirmation text.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                Exit Sub
            Else
                ''----Check Receiver-----
                mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                If (mRecCmdStr.Contains("COTR>OK")) Then
                    btnRdAllCal_Click(sender, e)
                    MessageBox.Show("Write zero-span completely", mSystem.Model_Name)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads one stored voltage for the selected channel with RDVT, and the "0200" argument selects
    ''' the minimum. btnRdMaxVolt_Click is identical except that it sends "0201" and fills
    ''' txtMaxVolt.
    ''' </summary>
    Private Sub btnRdMinVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinVolt.Click
        Dim mStartAddr() As Byte
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String
        Dim mDataStr As String
        Dim mFloat As Single

        mSystem = BscSystemInfo.DataSource

        ' The channel byte is built in the same zero-based way as in btnCalZeSp_Click.
        mStartAddr = BitConverter.GetBytes(CShort(Convert.ToByte(numChannel.Value) - CByte(1)))
        Array.Resize(mStartAddr, 1)
        mDataStr = ConvByteToAscii(mStartAddr)
        mSendCmd = Encoding.ASCII.GetBytes("#FFRDVT" + mDataStr + "0200" + ControlChars.Cr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        Else
            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
            ' Contains does not check position, and the parse assumes the reply starts with the
            ' 5-character "RDVT>" prefix followed by 8 value characters. A reply shorter than 13
            ' characters makes Substring throw, and this handler has no Catch.
            If (mRecCmdStr.Contains("RDVT>")) Then
                Dim valueBytes() As Byte = ConvValueAsciiToByte(mRecCmdStr.Substring(5, 8), 8)
                ' ToSingle reads the first 4 bytes of the converted array at index 0.
                mFloat = BitConverter.ToSingle(valueBytes, 0)
                ' Any reply without "RDVT>" leaves txtMinVolt unchanged and shows nothing.
                txtMinVolt.Text = CStr(mFloat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same request as the minimum read but with the "0201" argument, so the same 13-character
    ''' minimum reply length applies.
    ''' </summary>
    Private Sub btnRdMaxVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxVolt.Click
        Dim mStartAddr() As Byte
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String
        Dim mDataStr As String
        Dim mFloat As Single

        mSystem = BscSystemInfo.DataSource

        mStartAddr = BitConverter.GetBytes(CShort(Convert.ToByte(numChannel.Value) - CByte(1)))
        Array.Resize(mStartAddr, 1)
        mDataStr = ConvByteToAscii(mStartAddr)
        mSendCmd = Encoding.ASCII.GetBytes("#FFRDVT" + mDataStr + "0201" + ControlChars.Cr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        Else
            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
            If (mRecCmdStr.Contains("RDVT>")) Then
                ' The parse is the same as the minimum read: 8 characters after "RDVT>", and the
                ' first 4 converted bytes become the Single.
                Dim valueBytes() As Byte = ConvValueAsciiToByte(mRecCmdStr.Substring(5, 8), 8)
                mFloat = BitConverter.ToSingle(valueBytes, 0)
                txtMaxVolt.Text = CStr(mFloat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Triggers the IXRE calibration for the selected channel, sending only the channel byte. On
    ''' "IXRE&gt;OK" the calibration values are re-read and a confirmation is shown. Other replies
    ''' are ignored.
    ''' </summary>
    Private Sub btnCalCurrRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalCurrRes.Click

        Dim mStartAddr() As Byte
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String
        Dim mDataStr As String

        mSystem = BscSystemInfo.DataSource

        mStartAddr = BitConverter.GetBytes(CShort(Convert.ToByte(numChannel.Value) - CByte(1)))
        Array.Resize(mStartAddr, 1)
        mDataStr = ConvByteToAscii(mStartAddr)

        mSendCmd = Encoding.ASCII.GetBytes("#FFIXRE" + mDataStr + ControlChars.Cr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        Else
            ''----Check Receiver-----
            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
            If (mRecCmdStr.Contains("IXRE>OK")) Then
                btnRdAllCal_Click(sender, e)
                MessageBox.Show("Write Iexe-Roff completely", mSystem.Model_Name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Powers the modem on with MCTL01, waits for it to report readiness, reads the signal with
    ''' RSGL and the registration with CREG, then powers it off with MCTL00. Every failure is thrown
    ''' as an exception so that the single Catch reports it and, if needed, switches the modem off.
    ''' </summary>
    Private Sub btnRdSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdSignal.Click
        ''----- Check Usb Com is connected------
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String
        Dim mFloat As Single

        mSystem = BscSystemInfo.DataSource

        ' The connection is checked before the Try, so a disconnected port shows a message without
        ' touching the progress bar or sending any command.
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        ElseIf (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        ' bModemOn records whether an off command is still owed. The Catch block reads it to
        ' decide whether to send MCTL00.
        Dim bModemOn As Boolean = False
        Try
            ''----Progress Bar----
            progressBar.Value = 0
            ' The first PerformStep advances by 8. Later steps use 8, 2 or 4 depending on the
            ' value set on Step at that point.
            progressBar.Step = 8
            progressBar.Visible = True
            btnRdSignal.Enabled = False
            progressBar.PerformStep()

            ''----Start GPRS modem-------
            mSendCmd = Encoding.ASCII.GetBytes("#FFMCTL01" + ControlChars.Cr)
            ' It is set before the send, so even a failed power-on send makes the Catch try
            ' MCTL00.
            bModemOn = True

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            Else
                ''----Progress Bar -----
                progressBar.PerformStep()

                ''----Check Receiver-----
                mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                ' Without "MCTL>OK" the readiness wait is skipped, but the signal read below still
                ' runs.
                If (mRecCmdStr.Contains("MCTL>OK")) Then
                    ''----Progress Bar -----
                    progressBar.PerformStep()

                    progressBar.Step = 2
                    Dim i As Integer = 0
                    ' i stays 0, so the loop ends only on "MODEM READY" (Exit Do) or an exception.
                    ' An exception comes from a known error line or from ReadMessage failing, for
                    ' example when no line arrives within the timeout. Unrecognised lines only
                    ' advance the progress bar by 2.
                    Do While (i <= 1)
                        ' Each status line may take up to the timeout of 20000, because the modem
                        ' reports its start-up stages one line at a time.
                        mHwConfig.CurrentChannel.ReceiveTimeout = 20000
                        If (mHwConfig.CurrentChannel.ReadMessage()) Then
                            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                            progressBar.PerformStep()
                            If (mRecCmdStr.Contains("MODEM READY")) Then
                                progressBar.Step = 4
                                progressBar.PerformStep()
                                Exit Do
                            ElseIf (mRecCmdStr.Contains("UNABLE TO TURN ON MODEM")) Then
                                Throw New Exception("Unable to turn on modem")
                            ElseIf (mRecCmdStr.Contains("UNABLE TO DETECT BAUDRATE")) Then
                                Throw New Exception("Unable to detect baud rate")
                            ElseIf (mRecCmdStr.Contains("DISABLE ECHO FAIL")) Then
                                Throw New Exception("Unable to communicate modem")
                            ElseIf (mRecCmdStr.Contains("DISABLE ECHO TIME-OUT")) Then
                                Throw New Exception("Unable to communicate modem")
                            End If
                        Else
                            Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                        End If
                        i = 0 + i
                    Loop
                End If
            End If

            ''----Read Signal---
            progressBar.PerformStep()

            mSendCmd = Encoding.ASCII.GetBytes("#FFRSGL" + ControlChars.Cr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            Else
                ''----Progress Bar -----
                progressBar.PerformStep()

                ''----Check Receiver-----
                mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                ' Any reply without "RSGL>ERROR" is parsed as a value using the same 5-plus-8
                ' character layout as RDVT. A reply that is too short throws in Substring and
                ' lands in the Catch, which powers the modem off.
                If (mRecCmdStr.Contains("RSGL>ERROR") = True) Then
                    Throw New Exception("Unable to read signal")
                Else
                    ''----Progress Bar -----
                    progressBar.PerformStep()

                    Dim valueBytes() As Byte = ConvValueAsciiToByte(mRecCmdStr.Substring(5, 8), 8)
                    mFloat = BitConverter.ToSingle(valueBytes, 0)
                    ' "F2" keeps two decimals in the current culture's format, so 17.456 shows as
                    ' "17.46".
                    txtSignal.Text = mFloat.ToString("F2")

                    ''----Read net-work registration---
                    ''----Progress Bar---
                    progressBar.PerformStep()

                    mSendCmd = Encoding.ASCII.GetBytes("#FFCREG" + ControlChars.Cr)

                    mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                    If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                        Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                    Else
                        ''----Progress Bar -----
                        progressBar.PerformStep()

                        ''----Check Receiver-----
                        mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                        mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                        ' A reply matching none of the three forms leaves the previous text in
                        ' txtRegist.
                        If (mRecCmdStr.Contains("CREG>HOME")) Then
                            txtRegist.Text = "HOME NETWORK"
                        ElseIf (mRecCmdStr.Contains("CREG>ROAMING")) Then
                            txtRegist.Text = "ROAMING"
                        ElseIf (mRecCmdStr.Contains("CREG>ERROR")) Then
                            txtRegist.Text = "UNREGISTED"
                        End If
                    End If
                End If
            End If

            ''----Stop GPRS modem-------
            progressBar.PerformStep()
            mSendCmd = Encoding.ASCII.GetBytes("#FFMCTL00" + ControlChars.Cr)
            ' It is cleared before sending, so a failed off command is not sent a second time by
            ' the Catch.
            bModemOn = False

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' A send failure throws, and because bModemOn is already False the Catch only shows
            ' the message.
            If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
            ' The bar is filled and the confirmation shown only on "MCTL>OK". Any other reply ends
            ' the read without a message.
            If (mRecCmdStr.Contains("MCTL>OK")) Then
                ''----Progess Bar----
                progressBar.Value = progressBar.Maximum
                MessageBox.Show("Read modem completely", mSystem.Model_Name)
            End If

        Catch ex As Exception
            ' This best-effort power-off ignores the Boolean result of SendMessage, so the
            ' original error message is the one shown.
            If bModemOn Then
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                mHwConfig.CurrentChannel.SendMessage(Encoding.ASCII.GetBytes("#FFMCTL00" + ControlChars.Cr))
            End If
            MessageBox.Show(ex.Message, mSystem.Model_Name)
            ' Finally still runs after this Exit Sub, so the progress bar is hidden and the button
            ' re-enabled on every path out of the Try.
            Exit Sub
        Finally
            ''-----Progress Bar----
            progressBar.Visible = False
            btnRdSignal.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, sends SVCR to store the device registers. Unlike the
    ''' calibration writes, a reply without "SVCR&gt;OK" produces an explicit failure message.
    ''' </summary>
    Private Sub btnSvFlsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvFlsh.Click
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String

        mSystem = BscSystemInfo.DataSource

        ' The dialog offers only Yes and No, so any answer other than No proceeds.
        If (MessageBox.Show("Do you want to save register into flash?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        mSendCmd = Encoding.ASCII.GetBytes("#FFSVCR" + ControlChars.Cr)

        ' On a send failure the channel's ErrMessage is shown and no reply is read.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        Else
            ''----Check Receiver-----
            mRecCmd = mHwConfig.CurrentChannel.GetByteData()
            mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
            ' Any other reply shows a failure message.
            If (mRecCmdStr.Contains("SVCR>OK")) Then
                MessageBox.Show("Save Config OK", mSystem.Model_Name)
            Else
                MessageBox.Show("Save Config failed", mSystem.Model_Name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs modem setup and shows its progress. It clears the log and status images, confirms with
    ''' the user and sends SAPN. On "SAPN&gt;OK" it locks btnStartCmd and tlsControl while the
    ''' device streams progress lines, passing each line to ShowMessage. At the end it offers to
    ''' save txtCmdResp to a text file.
    ''' </summary>
    Private Sub btnSetupModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''----- Check Usb Com is connected------
        Dim mSendCmd() As Byte
        Dim mRecCmd() As Byte
        Dim mRecCmdStr As String
        Dim mSetupCom As Boolean = False
        Dim j As Integer

        ' txtCmdResp is cleared here because its text is what gets saved at the end.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        mSystem = BscSystemInfo.DataSource

        ' Both a missing channel and a disconnected one end the setup before the confirmation
        ' prompt.
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        ElseIf (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        If (MessageBox.Show("Do you want to set up modem?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        mSendCmd = Encoding.ASCII.GetBytes("#FFSAPN" + ControlChars.Cr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (mHwConfig.CurrentChannel.SendMessage(mSendCmd) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        '' ----Check Receiver-----
        mRecCmd = mHwConfig.CurrentChannel.GetByteData()
        mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
        ' The controls are disabled only after "SAPN>OK". The BUSY and error branches exit before
        ' anything is locked.
        If (mRecCmdStr.Contains("SAPN>OK")) Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf (mRecCmdStr.Contains("SAPN>BUSY")) Then
            MessageBox.Show("Modem is busy, please start later", mSystem.Model_Name)
            Exit Sub
        Else
            MessageBox.Show("Modem is error", mSystem.Model_Name)
            Exit Sub
        End If

        j = 0
        ' j stays 0, so the loop ends only on a read failure or on a line containing "END OF".
        ' Each ReadMessage waits up to the timeout of 20000.
        Do While (j <= 1)
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If (mHwConfig.CurrentChannel.ReadMessage()) Then
                mRecCmd = mHwConfig.CurrentChannel.GetByteData()
                mRecCmdStr = Encoding.ASCII.GetString(mRecCmd)
                ' This runs before the "END OF" test, so a line carrying both texts still counts
                ' as success. The flag is never reset, so a completion line seen earlier also
                ' counts.
                If (mRecCmdStr.Contains("SET UP MODEM COMPLETELY")) Then
                    mSetupCom = True
                End If

                ShowMessage(mRecCmdStr)

            Else
                ' The controls are re-enabled here because the "END OF" branch below is not
                ' reached after a read failure.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit Do
            End If

            ' It uses the last line read; reaching this line means the read above succeeded.
            If (mRecCmdStr.Contains("END OF")) Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit Do
            End If

            j = 0 + j
        Loop
        Dim mMessAns As String = ""

        ' mSetupCom is False both after a read failure and after an "END OF" with no completion
        ' line. The save prompt is offered in either case.
        If (mSetupCom) Then
            mMessAns = "Set up modem completely. "
        Else
            mMessAns = "Set up modem fail. "
        End If

        If (MessageBox.Show(mMessAns + "Do you want to save it?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then
            Try
                Dim outFile As StreamWriter
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = ("Text Files ( *.txt )|*.txt")
                If (svRec.ShowDialog() = DialogResult.OK) Then
                    ' Passing False for append overwrites any existing file at the chosen path.
                    outFile = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    outFile.Write(txtCmdResp.Text)
                    outFile.Close()
                    MessageBox.Show("Save file completely", mSystem.Model_Name)
                End If
            Catch Excep As Exception
                MessageBox.Show("Error! " & Excep.Message, mSystem.Model_Name)
                Exit Sub
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' In multi-interval mode with at least 2 intervals, start 2 must not come before stop 1. Times
    ''' become seconds since midnight, ignoring seconds, and are then measured from start 1 so that
    ''' a schedule crossing midnight still compares in order.
    ''' </summary>
    Private Sub tmRecStart2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStart2.Validated
        mSystem = BscSystemInfo.DataSource

        If ((RecordMode.Text = "Multi-Interval") AndAlso (numTotalRec.Value >= 2)) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStopOne As Integer = 0
            Dim mTimeStartTwo As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStopOne = tmRecStop1.Value.Hour * 3600 + tmRecStop1.Value.Minute * 60
            ' The test is strictly greater, so a time equal to start 1 becomes 86400, a full day
            ' later. With start 1 at 22:00 (79200) and stop 1 at 01:00 (3600), stop 1 becomes
            ' 86400-79200+3600 = 10800.
            If (mTimeStopOne > mTimeStartOne) Then
                mTimeStopOne = mTimeStopOne - mTimeStartOne
            Else
                mTimeStopOne = 86400 - mTimeStartOne + mTimeStopOne
            End If

            mTimeStartTwo = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
            If (mTimeStartTwo > mTimeStartOne) Then
                mTimeStartTwo = mTimeStartTwo - mTimeStartOne
            Else
                mTimeStartTwo = 86400 - mTimeStartOne + mTimeStartTwo
            End If

            ' Continuing the example, start 2 at 00:30 (1800) becomes 9000, which is less than
            ' 10800 and so is rejected. An equal value is accepted.
            If (mTimeStartTwo < mTimeStopOne) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                ' Resets start 2 to stop 1's hour and minute on today's date with seconds 0, so
                ' interval 2 begins exactly where interval 1 ends.
                tmRecStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
            End If

            ' The redraw runs whether or not a value was corrected: a fresh bitmap sized to
            ' picBoxRec is passed first to drawTableRec, then to brushItvRec.
            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to start 3 against stop 2, only when at least 3 intervals are set. A
    ''' rejected start 3 is reset to stop 2's hour and minute.
    ''' </summary>
    Private Sub tmRecStart3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStart3.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 3) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStopTwo As Integer = 0
            Dim mTimeStartThree As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStopTwo = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
            If (mTimeStopTwo > mTimeStartOne) Then
                mTimeStopTwo = mTimeStopTwo - mTimeStartOne
            Else
                mTimeStopTwo = 86400 - mTimeStartOne + mTimeStopTwo
            End If

            mTimeStartThree = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
            If (mTimeStartThree > mTimeStartOne) Then
                mTimeStartThree = mTimeStartThree - mTimeStartOne
            Else
                mTimeStartThree = 86400 - mTimeStartOne + mTimeStartThree
            End If

            If (mTimeStartThree < mTimeStopTwo) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to start 4 against stop 3, only when at least 4 intervals are set. The
    ''' variables are declared before the mode check but are used only inside it.
    ''' </summary>
    Private Sub tmRecStart4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStart4.Validated
        Dim mTimeStartOne As Integer = 0
        Dim mTimeStopThree As Integer = 0
        Dim mTimeStartFour As Integer = 0

        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 4) Then
            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStopThree = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60
            If (mTimeStopThree > mTimeStartOne) Then
                mTimeStopThree = mTimeStopThree - mTimeStartOne
            Else
                mTimeStopThree = 86400 - mTimeStartOne + mTimeStopThree
            End If

            mTimeStartFour = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
            If (mTimeStartFour > mTimeStartOne) Then
                mTimeStartFour = mTimeStartFour - mTimeStartOne
            Else
                mTimeStartFour = 86400 - mTimeStartOne + mTimeStartFour
            End If

            If (mTimeStartFour < mTimeStopThree) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to start 5 against stop 4, only when at least 5 intervals are set.
    ''' </summary>
    Private Sub tmRecStart5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStart5.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 5) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStopFour As Integer = 0
            Dim mTimeStartFive As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStopFour = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
            If (mTimeStopFour > mTimeStartOne) Then
                mTimeStopFour = mTimeStopFour - mTimeStartOne
            Else
                mTimeStopFour = 86400 - mTimeStartOne + mTimeStopFour
            End If

            mTimeStartFive = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
            If (mTimeStartFive > mTimeStartOne) Then
                mTimeStartFive = mTimeStartFive - mTimeStartOne
            Else
                mTimeStartFive = 86400 - mTimeStartOne + mTimeStartFive
            End If

            If (mTimeStartFive < mTimeStopFour) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to start 6 against stop 5, only when at least 6 intervals are set.
    ''' </summary>
    Private Sub tmRecStart6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStart6.Validated
        Dim mTimeStartOne As Integer = 0
        Dim mTimeStopFive As Integer = 0
        Dim mTimeStartSix As Integer = 0

        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 6) Then
            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStopFive = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60
            If (mTimeStopFive > mTimeStartOne) Then
                mTimeStopFive = mTimeStopFive - mTimeStartOne
            Else
                mTimeStopFive = 86400 - mTimeStartOne + mTimeStopFive
            End If

            mTimeStartSix = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
            If (mTimeStartSix > mTimeStartOne) Then
                mTimeStartSix = mTimeStartSix - mTimeStartOne
            Else
                mTimeStartSix = 86400 - mTimeStartOne + mTimeStartSix
            End If

            If (mTimeStartSix < mTimeStopFive) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Checks that stop 2 does not come before start 2, with both measured from start 1. A rejected
    ''' stop is reset to start 2's hour and minute, which leaves a zero-length interval that passes
    ''' the check.
    ''' </summary>
    Private Sub tmRecStop2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop2.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval") AndAlso (numTotalRec.Value >= 2) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStartTwo As Integer = 0
            Dim mTimeStopTwo As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStartTwo = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
            If (mTimeStartTwo > mTimeStartOne) Then
                mTimeStartTwo = mTimeStartTwo - mTimeStartOne
            Else
                mTimeStartTwo = 86400 - mTimeStartOne + mTimeStartTwo
            End If

            mTimeStopTwo = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
            If (mTimeStopTwo > mTimeStartOne) Then
                mTimeStopTwo = mTimeStopTwo - mTimeStartOne
            Else
                mTimeStopTwo = 86400 - mTimeStartOne + mTimeStopTwo
            End If

            ' For example, with start 1 at 08:00 (28800), start 2 at 12:00 gives 14400 and stop 2
            ' at 10:00 gives 7200, so stop 2 is reset to 12:00. Stop 2 at 07:00 gives
            ' 86400-28800+25200 = 82800 and is accepted as later the same schedule day.
            If (mTimeStopTwo < mTimeStartTwo) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same check to stop 3 against start 3, only when at least 3 intervals are set. A
    ''' rejected stop is reset to start 3's time.
    ''' </summary>
    Private Sub tmRecStop3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop3.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 3) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStartThree As Integer = 0
            Dim mTimeStopThree As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStartThree = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
            If (mTimeStartThree > mTimeStartOne) Then
                mTimeStartThree = mTimeStartThree - mTimeStartOne
            Else
                mTimeStartThree = 86400 - mTimeStartOne + mTimeStartThree
            End If

            mTimeStopThree = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60
            If (mTimeStopThree > mTimeStartOne) Then
                mTimeStopThree = mTimeStopThree - mTimeStartOne
            Else
                mTimeStopThree = 86400 - mTimeStartOne + mTimeStopThree
            End If

            If (mTimeStopThree < mTimeStartThree) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same check to stop 4 against start 4, only when at least 4 intervals are set.
    ''' </summary>
    Private Sub tmRecStop4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop4.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval") AndAlso (numTotalRec.Value >= 4) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStartFour As Integer = 0
            Dim mTimeStopFour As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStartFour = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
            If (mTimeStartFour > mTimeStartOne) Then
                mTimeStartFour = mTimeStartFour - mTimeStartOne
            Else
                mTimeStartFour = 86400 - mTimeStartOne + mTimeStartFour
            End If

            mTimeStopFour = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
            If (mTimeStopFour > mTimeStartOne) Then
                mTimeStopFour = mTimeStopFour - mTimeStartOne
            Else
                mTimeStopFour = 86400 - mTimeStartOne + mTimeStopFour
            End If

            If (mTimeStopFour < mTimeStartFour) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same check to stop 5 against start 5, only when at least 5 intervals are set.
    ''' The redraw runs afterwards either way.
    ''' </summary>
    Private Sub tmRecStop5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop5.Validated
        mSystem = BscSystemInfo.DataSource

        If (RecordMode.Text = "Multi-Interval") AndAlso (numTotalRec.Value >= 5) Then
            Dim mTimeStartOne As Integer = 0
            Dim mTimeStartFive As Integer = 0
            Dim mTimeStopFive As Integer = 0

            ''----Convert to seconds----
            mTimeStartOne = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            mTimeStartFive = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
            If (mTimeStartFive > mTimeStartOne) Then
                mTimeStartFive = mTimeStartFive - mTimeStartOne
            Else
                mTimeStartFive = 86400 - mTimeStartOne + mTimeStartFive
            End If

            mTimeStopFive = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60
            If (mTimeStopFive > mTimeStartOne) Then
                mTimeStopFive = mTimeStopFive - mTimeStartOne
            Else
                mTimeStopFive = 86400 - mTimeStartOne + mTimeStopFive
            End If

            If (mTimeStopFive < mTimeStartFive) Then
                MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                tmRecStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            End If

            Dim Mymap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ''----Draw table----
            drawTableRec(Mymap)

            ''--Draw interval---
            brushItvRec(Mymap)
        End If
    End Sub

End Class
