' Handlers on the main form that talk to a device through mHwConfig.CurrentChannel using short
' ASCII frames made of #FF, a four-letter command, optional encoded arguments and a carriage
' return. Each reply is checked for the same command name followed by > and then a status or a
' payload. Every exchange keeps the same order: set ReceiveTimeout, usually clear the receive
' buffer, call SendMessage, then call GetByteData and decode the bytes as ASCII. The calibration
' handlers work per analog channel and gain, and the modem handlers drive multi-step sequences
' with progress or log output. The Validated handlers keep multi-interval recording start times in
' order within one day and redraw the schedule picture.
Option Strict Off
Option Explicit On

Imports System.IO.Ports
Imports GARVEFEN.RTU.Monitor.ExtensionMethods.FrameBytes
Imports GARVEFEN.RTU.Monitor.ExtensionMethods.BytesAndStructure
Imports GARVEFEN.RTU.Monitor.ExtensionMethods.ObjectAndByte
Imports GARVEFEN.RTU.Monitor.ExtensionMethods.ByteArray
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads calibration values from the device in one register-program pass, then copies the
    ''' selected channel's zero and span figures into the edit boxes. The pressure boxes are filled
    ''' whichever channel is chosen.
    ''' </summary>
    Private Sub btnRdAllCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdAllCal.Click
        ' On failure the channel's ErrMessage is shown and nothing on the form is refreshed, so
        ' older values stay visible.
        If Not mHwConfig.DoRegProg("ReadCalibrate", "") Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        ' Only after a successful read are the object data updated and each binding source told to
        ' reset its current item. This lets bound controls re-read the new values before the text
        ' boxes below are filled by hand.
        mHwConfig.UpdateObjectData()
        BscCalibrateInfo1.ResetCurrentItem()
        BscCalibrateInfo2.ResetCurrentItem()
        BscCalibrateInfo3.ResetCurrentItem()
        BscCalibrateInfo4.ResetCurrentItem()
        BscAiCalInfo.ResetCurrentItem()

        ' The data source is cast to bcAICalInfo on each access, so the cast throws if the binding
        ' source holds any other type.
        txtSpanPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Span1_4.ToString()
        txtZeroPresur.Text = CType(BscAiCalInfo.DataSource, bcAICalInfo).Zero1_4.ToString()

        ' Channels 1 to 4 each have their own binding source exposing the same eight properties.
        ' Any other numChannel value leaves the eight voltage boxes untouched.
        If numChannel.Value = 1 Then
            txtZero100mV.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString()
            txtZero500mV.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString()
            txtZero1V.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString()
            txtZero2V.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString()

            txtSpan100mV.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString()
            txtSpan500mV.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString()
            txtSpan1V.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString()
            txtSpan2V.Text = CType(BscCalibrateInfo1.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString()
        ElseIf numChannel.Value = 2 Then
            txtZero100mV.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString()
            txtZero500mV.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString()
            txtZero1V.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString()
            txtZero2V.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString()

            txtSpan100mV.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString()
            txtSpan500mV.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString()
            txtSpan1V.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString()
            txtSpan2V.Text = CType(BscCalibrateInfo2.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString()
        ElseIf numChannel.Value = 3 Then
            txtZero100mV.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString()
            txtZero500mV.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString()
            txtZero1V.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString()
            txtZero2V.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString()

            txtSpan100mV.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString()
            txtSpan500mV.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString()
            txtSpan1V.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString()
            txtSpan2V.Text = CType(BscCalibrateInfo3.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString()
        ElseIf numChannel.Value = 4 Then
            txtZero100mV.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_100_mV.ToString()
            txtZero500mV.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_500_mV.ToString()
            txtZero1V.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_1_Volt.ToString()
            txtZero2V.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Zero_0_2_Volt.ToString()

            txtSpan100mV.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_100_mV.ToString()
            txtSpan500mV.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_500_mV.ToString()
            txtSpan1V.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_1_Volt.ToString()
            txtSpan2V.Text = CType(BscCalibrateInfo4.DataSource, bcCalibrateInfo).Span_0_2_Volt.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Asks the device for a raw reading at the low end (argument 00) for the selected channel and
    ''' gain, and shows it as a signed 16-bit number.
    ''' </summary>
    Private Sub btnRdMinRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinRaw.Click
        ' Checks the combo box text rather than SelectedIndex, so a gain must be chosen before any
        ' frame is built.
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", "Utility")
            Return
        End If

        Dim lByteArr() As Byte
        Dim lByteResp() As Byte
        Dim lStrByte As String
        ' The device numbers channels from zero, so numChannel 1 becomes 0 and 4 becomes 3. A
        ' numChannel of 0 gives -1, and the outer CByte throws an OverflowException.
        lByteArr = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        ' GetBytes returns several bytes. Resizing to one keeps only the first, which on a
        ' little-endian machine is the low-order byte holding the channel index.
        Array.Resize(lByteArr, 1)

        ' ConvByteToAscii turns the one-byte channel value into text so it can sit inside the
        ' ASCII frame.
        lStrByte = ConvByteToAscii(lByteArr)
        ' Gain indices 0 to 3 are sent as they are, and index 4 is sent as gain 3 for raw reads.
        ' The calibrate handler instead treats index 4 as a separate mode.
        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            lByteArr = BitConverter.GetBytes(cbxGain.SelectedIndex)
        ElseIf cbxGain.SelectedIndex = 4 Then
            lByteArr = BitConverter.GetBytes(3)
        End If
        Array.Resize(lByteArr, 1)
        lStrByte += ConvByteToAscii(lByteArr)
        ' Frame layout is #FF, RDRW, channel text, gain text, 00 for the minimum reading, then a
        ' carriage return.
        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFRDRW" + lStrByte + "00" + vbCr)

        ' Allows a one-second reply window. The buffer is cleared first so that an older unread
        ' reply is not taken as the answer to this request.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()

        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        ' The reply is decoded as ASCII. If it does not contain RDRW>, txtMinRaw keeps its
        ' previous value.
        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        lStrByte = System.Text.Encoding.ASCII.GetString(lByteResp)

        ' Substring(5, 4) takes the four characters after the five-character RDRW> prefix, so the
        ' reply must begin with that prefix. ToInt16 then reads the first two bytes that
        ' ConvValueAsciiToByte produced.
        If lStrByte.Contains("RDRW>") Then
            lByteArr = ConvValueAsciiToByte(lStrByte.Substring(5, 4), 4)
            Dim lMinRaw As Int16
            lMinRaw = BitConverter.ToInt16(lByteArr, 0)
            txtMinRaw.Text = lMinRaw.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Same exchange as btnRdMinRaw_Click, but with 01 as the last argument, and the result fills
    ''' txtMaxRaw.
    ''' </summary>
    Private Sub btnRdMaxRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxRaw.Click
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", "Utility")
            Return
        End If

        Dim lByteArr() As Byte
        Dim lByteResp() As Byte
        Dim lStrByte As String

        lByteArr = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lByteArr, 1)

        lStrByte = ConvByteToAscii(lByteArr)
        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            lByteArr = BitConverter.GetBytes(cbxGain.SelectedIndex)
        ElseIf cbxGain.SelectedIndex = 4 Then
            lByteArr = BitConverter.GetBytes(3)
        End If

        Array.Resize(lByteArr, 1)
        lStrByte += ConvByteToAscii(lByteArr)
        ' The trailing 01 is the only difference from the minimum-raw frame.
        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFRDRW" + lStrByte + "01" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()

        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        lStrByte = System.Text.Encoding.ASCII.GetString(lByteResp)

        ' The reply is parsed exactly like the minimum-raw reply: four characters after the
        ' prefix, read as an Int16.
        If lStrByte.Contains("RDRW>") Then
            lByteArr = ConvValueAsciiToByte(lStrByte.Substring(5, 4), 4)
            Dim lMaxRaw As Int16
            lMaxRaw = BitConverter.ToInt16(lByteArr, 0)
            txtMaxRaw.Text = lMaxRaw.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Writes calibration for the chosen channel. Gains 0 to 3 send a ZESP command with channel and
    ''' gain, and gain index 4 sends a COTR command carrying the user's minimum and maximum as two
    ''' Singles. Any other SelectedIndex, including -1, sends nothing.
    ''' </summary>
    Private Sub btnCalZeSp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalZeSp.Click
        Dim lByteArr As Byte()
        Dim lStrByte As String

        ' Builds the channel byte as in the raw-read handlers, so numChannel 1 to 4 becomes 0 to
        ' 3.
        lByteArr = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lByteArr, 1)

        lStrByte = ConvByteToAscii(lByteArr)

        If cbxGain.SelectedIndex >= 0 AndAlso cbxGain.SelectedIndex <= 3 Then
            lByteArr = BitConverter.GetBytes(cbxGain.SelectedIndex)
            Array.Resize(lByteArr, 1)
            lStrByte += ConvByteToAscii(lByteArr)
            ' ZESP frame layout is #FF, ZESP, channel text, gain text and a carriage return, with
            ' no min/max suffix.
            lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFZESP" + lStrByte + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()

            If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Return
            End If

            lByteArr = mHwConfig.CurrentChannel.GetByteData()
            lStrByte = System.Text.Encoding.ASCII.GetString(lByteArr)

            ' Only ZESP>OK produces a message. Any other reply returns without telling the user.
            If lStrByte.Contains("ZESP>OK") Then
                MessageBox.Show("Write zero-span comepletely", "Utility")
                Return
            End If
        ElseIf cbxGain.SelectedIndex = 4 Then
            ' IsNumeric guards the CType conversions to Single below, which would throw on text
            ' such as an empty box.
            If Not IsNumeric(txtMinVal.Text) OrElse Not IsNumeric(txtMaxVal.Text) Then
                MessageBox.Show("Please put number in Min and Max Value", "Utility")
                Return
            End If

            ' Each Single becomes four bytes from BitConverter and all four are converted, so the
            ' frame carries channel, minimum and maximum in that order.
            lByteArr = BitConverter.GetBytes(CType(txtMinVal.Text, Single))
            lStrByte += ConvByteToAscii(lByteArr)
            lByteArr = BitConverter.GetBytes(CType(txtMaxVal.Text, Single))
            lStrByte += ConvByteToAscii(lByteArr)
            lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFCOTR" + lStrByte + vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()

            If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Return
            End If

            lByteArr = mHwConfig.CurrentChannel.GetByteData()
            lStrByte = System.Text.Encoding.ASCII.GetString(lByteArr)
            ' Only COTR>OK is reported. Otherwise the handler falls through to the Return
            ' silently.
            If lStrByte.Contains("COTR>OK") Then
                MessageBox.Show("Write zero-span comepletely", "Utility")
            End If

            Return
        End If

    End Sub

    ''' <summary>
    ''' Reads the low-end voltage for the selected channel. Unlike the raw reads it takes no gain,
    ''' so no gain check is needed.
    ''' </summary>
    Private Sub btnRdMinVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinVolt.Click
        Dim lByteArr() As Byte
        Dim lByteResp() As Byte
        Dim lStrByte As String

        lByteArr = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lByteArr, 1)

        lStrByte = ConvByteToAscii(lByteArr)
        ' Frame layout is #FF, RDVT, channel text, then the fixed argument 0000 for the minimum.
        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFRDVT" + lStrByte + "0000" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()

        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        lStrByte = System.Text.Encoding.ASCII.GetString(lByteResp)

        If lStrByte.Contains("RDVT>") Then
            ' Converts the eight characters after the RDVT> prefix to eight bytes. ToSingle reads
            ' the first four as the voltage, which is shown with the default Single formatting.
            lByteArr = ConvValueAsciiToByte(lStrByte.Substring(5, 8), 8)
            Dim lMinVolt As Single
            lMinVolt = BitConverter.ToSingle(lByteArr, 0)
            txtMinVolt.Text = lMinVolt.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Same exchange as btnRdMinVolt_Click but with the argument 0001, and the result fills
    ''' txtMaxVolt.
    ''' </summary>
    Private Sub btnRdMaxVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxVolt.Click
        Dim lByteArr() As Byte
        Dim lByteResp() As Byte
        Dim lStrByte As String

        lByteArr = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lByteArr, 1)

        lStrByte = ConvByteToAscii(lByteArr)
        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFRDVT" + lStrByte + "0001" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()

        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        lStrByte = System.Text.Encoding.ASCII.GetString(lByteResp)

        If lStrByte.Contains("RDVT>") Then
            lByteArr = ConvValueAsciiToByte(lStrByte.Substring(5, 8), 8)
            Dim lMaxVolt As Single
            lMaxVolt = BitConverter.ToSingle(lByteArr, 0)
            txtMaxVolt.Text = lMaxVolt.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Sends the fixed frame #FFCBAR03 with no channel or gain argument. Success is reported only
    ''' on CBAR&gt;OK, and any other reply is ignored.
    ''' </summary>
    Private Sub btnCalPresur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalPresur.Click
        Dim lByteArr As Byte()
        Dim lStrByte As String

        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFCBAR03" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        mHwConfig.CurrentChannel.ClearRevBuffer()

        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        lByteArr = mHwConfig.CurrentChannel.GetByteData()
        lStrByte = System.Text.Encoding.ASCII.GetString(lByteArr)

        If lStrByte.Contains("CBAR>OK") Then
            MessageBox.Show("Write zero-span comepletely", "Utility")
            Return
        End If

    End Sub

    ''' <summary>
    ''' Both cursor helpers set the form's own cursor. btnRdSignal_Click calls setDefaultCursor
    ''' before each throw and again after its Try block.
    ''' </summary>
    Private Sub setDefaultCursor()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub setWaitCursor()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
    End Sub
    ''' <summary>
    ''' Turns the modem on, waits for it to report ready, polls network registration, reads the
    ''' signal value, then turns the modem off, advancing progressBar along the way. Each failure is
    ''' thrown as an Exception so that the single Catch can switch the modem off and show the
    ''' message.
    ''' </summary>
    Private Sub btnRdSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdSignal.Click
        ' Both the missing-channel case and the disconnected case stop before the wait cursor is
        ' set, so there is nothing to undo.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If
        setWaitCursor()
        ' Records whether the modem-on frame has been sent, so the Catch knows whether an off
        ' frame is needed.
        Dim bModemOn As Boolean = False
        Try
            Dim lByteArr As Byte()
            Dim lByteResp As Byte()
            Dim lStrResp As String

            ' Step is 8 for the early stages, then 2 per status line and 4 on MODEM READY.
            ' PerformStep stops at Maximum, so extra steps cannot overflow the bar.
            progressBar.Value = 0
            progressBar.Step = 8
            progressBar.Visible = True
            btnRdSignal.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            progressBar.PerformStep()

            lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFMCTL01" + vbCr)
            ' Set before the send, so even a failed SendMessage of the on frame leads the Catch to
            ' send the off frame.
            bModemOn = True

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()

            If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                setDefaultCursor()
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            ' DoEvents lets the form repaint the progress bar and cursor while this handler still
            ' holds the UI thread.
            Application.DoEvents()

            progressBar.PerformStep()


            lByteResp = mHwConfig.CurrentChannel.GetByteData()
            lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)
            ' If the reply lacks MCTL>OK, the wait for MODEM READY is skipped and registration
            ' polling starts at once.
            If lStrResp.Contains("MCTL>OK") Then
                progressBar.PerformStep()

                progressBar.Step = 2

                ' Step 0 keeps i at 0, so this loop ends only by Exit For on "MODEM READY" or by
                ' one of the thrown failure messages. A ReadMessage that returns False after its
                ' 20-second wait also throws.
                For i As Integer = 0 To 5 Step 0

                    Application.DoEvents()
                    ' Each ReadMessage waits up to 20 seconds for the next line the device sends
                    ' on its own.
                    mHwConfig.CurrentChannel.ReceiveTimeout = 20000

                    If mHwConfig.CurrentChannel.ReadMessage() Then
                        lByteResp = mHwConfig.CurrentChannel.GetByteData()
                        lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)
                        progressBar.PerformStep()

                        ' The Contains checks run in this order on each line. A line matching none
                        ' of them only advances the progress bar, and the loop reads again.
                        If lStrResp.Contains("MODEM READY") Then
                            progressBar.Step = 4
                            progressBar.PerformStep()
                            Exit For

                        ElseIf lStrResp.Contains("UNABLE TO TURN ON MODEM") Then
                            setDefaultCursor()

                            Throw New Exception("Unable to turn on modem")
                        ElseIf lStrResp.Contains("UNABLE TO DETECT BAUDRATE") Then
                            setDefaultCursor()

                            Throw New Exception("Unable to detect baud rate")

                        ElseIf lStrResp.Contains("DISABLE ECHO FAIL") Then
                            setDefaultCursor()

                            Throw New Exception("Unable to communicate modem")

                        ElseIf lStrResp.Contains("DISABLE ECHO TIME-OUT") Then
                            setDefaultCursor()

                            Throw New Exception("Unable to communicate modem")
                        End If
                    Else
                        ' ReadMessage returning False means no line arrived within the timeout,
                        ' and the channel's ErrMessage becomes the thrown text.
                        setDefaultCursor()

                        Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                    End If
                Next
            End If
            progressBar.PerformStep()

            ' Polls CREG up to ten times with a ten-second sleep after each poll, so an
            ' unregistered modem can hold the form for about 100 seconds plus reply waits. HOME or
            ' ROAMING ends the loop early.
            For i As Integer = 0 To 9
                lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFCREG" + vbCr)

                mHwConfig.CurrentChannel.ReceiveTimeout = 1000

                If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                    setDefaultCursor()

                    Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                End If
                progressBar.PerformStep()

                lByteResp = mHwConfig.CurrentChannel.GetByteData()
                lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)

                If lStrResp.Contains("CREG>HOME") Then
                    txtRegist.Text = "HOME NETWORK"
                    Exit For
                ElseIf lStrResp.Contains("CREG>ROAMING") Then
                    txtRegist.Text = "ROAMING"
                    Exit For
                ElseIf lStrResp.Contains("CREG>ERROR") Then
                    txtRegist.Text = "UNREGISTED"
                End If
                Application.DoEvents()
                ' Thread.Sleep blocks the UI thread, so the DoEvents just before it is the last
                ' chance for the form to repaint during the pause.
                Thread.Sleep(10000)
            Next
            progressBar.PerformStep()

            lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFRSGL" + vbCr)
            ' The signal read is allowed five seconds instead of the usual one.
            mHwConfig.CurrentChannel.ReceiveTimeout = 5000
            If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                setDefaultCursor()

                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()

            lByteResp = mHwConfig.CurrentChannel.GetByteData()
            lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)
            ' Only an explicit RSGL>ERROR stops here. Any other reply is parsed as a signal value
            ' below.
            If lStrResp.Contains("RSGL>ERROR") Then
                setDefaultCursor()

                Throw New Exception("Unable to read signal")
            End If

            Dim lSignal As Single

            lSignal = 0
            progressBar.PerformStep()
            ' Converts the eight characters after the five-character prefix to eight bytes, and
            ' ToSingle reads the first four. The value is shown with two decimals, so 17.5
            ' displays as 17.50.
            lByteArr = ConvValueAsciiToByte(lStrResp.Substring(5, 8), 8)
            lSignal = BitConverter.ToSingle(lByteArr, 0)
            txtSignal.Text = lSignal.ToString("F2")

            progressBar.PerformStep()

            ' Sent after the signal has been read. If any earlier step throws, the Catch sends
            ' this frame instead.
            lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFMCTL00" + vbCr)
            ' Cleared before this send, so if the off frame itself fails, the error is reported
            ' without the Catch sending the frame a second time.
            bModemOn = False
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
                setDefaultCursor()

                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            lByteResp = mHwConfig.CurrentChannel.GetByteData()
            lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)
            ' The full progress bar and the completion message appear only if the off frame is
            ' acknowledged with MCTL>OK.
            If lStrResp.Contains("MCTL>OK") Then
                progressBar.Value = progressBar.Maximum
                MessageBox.Show("Read modem completely", "Utility")
            End If

        Catch ex As Exception
            ' The result of this SendMessage is ignored so that the original error message is
            ' still the one shown.
            If bModemOn Then
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                mHwConfig.CurrentChannel.SendMessage(System.Text.Encoding.ASCII.GetBytes("#FFMCTL00" + vbCr))
            End If
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs on success and on failure, hiding the bar and re-enabling the button. The
            ' cursor is reset after the Try block.
            progressBar.Visible = False
            btnRdSignal.Enabled = True
        End Try
        setDefaultCursor()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends #FFSVCR. Only a reply containing SVCR&gt;OK is reported,
    ''' and other replies pass silently.
    ''' </summary>
    Private Sub btnSvFlsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvFlsh.Click
        If MessageBox.Show("Do you want to save register into flash?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return
        End If
        Dim lByteArr As Byte()
        Dim lByteResp() As Byte

        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        Dim lStrResp As String = System.Text.Encoding.ASCII.GetString(lByteResp)

        If lStrResp.Contains("SVCR>OK") Then
            MessageBox.Show("Save Config OK", "Utility")
        End If
    End Sub

    ''' <summary>
    ''' Sends SAPN to start modem setup, then passes each progress line from the device to
    ''' ShowMessage until a line contains END OF or a read times out. Finally it offers to save
    ''' txtCmdResp to a text file.
    ''' </summary>
    Private Sub btnSetupModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lByteResp As Byte()
        Dim lStrResp As String
        ' The log box and the four status pictures are cleared before any checks, so they are
        ' blank even if the handler stops at the connection test.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If
        If MessageBox.Show("Do you want to set up modem?", "Utility", MessageBoxButtons.YesNo) = DialogResult.No Then
            Return
        End If

        Dim lByteArr As Byte()

        lByteArr = System.Text.Encoding.ASCII.GetBytes("#FFSAPN" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(lByteArr) Then

            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        lByteResp = mHwConfig.CurrentChannel.GetByteData()
        lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)

        ' SAPN>OK disables btnStartCmd and tlsControl for the whole setup, and they are re-enabled
        ' on timeout or END OF. BUSY or any other reply ends the handler before the controls are
        ' touched.
        If lStrResp.Contains("SAPN>OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False

        ElseIf lStrResp.Contains("SAPN>BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Return
        Else
            MessageBox.Show("Modem is error", "Utility")
            Return
        End If

        ' Becomes True if any line contains SET UP MODEM COMPLETELY, even when later lines report
        ' something else.
        Dim modemSetupDone As Boolean = False

        ' Step 0 keeps i at 0, so the loop ends only through one of the two Exit For paths.
        For i As Integer = 0 To 1 Step 0
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage() Then
                lByteResp = mHwConfig.CurrentChannel.GetByteData()
                lStrResp = System.Text.Encoding.ASCII.GetString(lByteResp)

                If lStrResp.Contains("SET UP MODEM COMPLETELY") Then
                    modemSetupDone = True

                End If

                ' Every line goes to ShowMessage, including the completion line.
                ShowMessage(lStrResp)

            Else
                ' Twenty seconds without a line counts as the end of the stream: the error is
                ' shown and the controls are re-enabled.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
            ' END OF is checked after the line has been shown, so the last line is still
            ' displayed.
            If lStrResp.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True

                Exit For
            End If
        Next

        Dim lstrMessage As String

        lstrMessage = ""

        ' The save prompt appears after both success and failure, with the outcome placed before
        ' the question.
        If modemSetupDone Then
            lstrMessage = "Set up modem completely. "
        Else
            lstrMessage = "Set up modem fail. "
        End If
        If MessageBox.Show(lstrMessage + "Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            svRec.Filter = "Text Files ( *.txt )|*.txt"
            If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Append is False, so any existing file at the chosen path is overwritten with the
                ' current contents of txtCmdResp.
                Using w As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)

                    w.Write(txtCmdResp.Text)
                    w.Close()
                End Using
                MessageBox.Show("Save file completely", "Utility")
            End If
        Catch ex As Exception
            ' Errors from the dialog or the file write are shown with an Error! prefix. Finally
            ' restores the cursor either way.
            MessageBox.Show("Error! " + ex.Message, "Utility")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    'Multi-Interval
    Private Sub tmRecStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart2.Validated

        ' When the user leaves the second start time in multi-interval mode with at least two
        ' intervals, checks that it does not fall inside the first interval. Every time is
        ' measured as seconds after the first start, wrapping past midnight.
        If RecordMode.Text = "Multi-Interval" Then
            If numTotalRec.Value >= 2 Then


                Dim start1Sec As Integer = 0
                Dim prevStopOffset As Integer = 0
                Dim startOffset As Integer = 0
                ' Seconds since midnight are built from hour and minute only, so the picker's
                ' seconds and date are ignored.
                start1Sec = ((tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60))
                prevStopOffset = ((tmRecStop1.Value.Hour * 3600) + (tmRecStop1.Value.Minute * 60))
                ' Gives the stop offset relative to start 1. For example, start 22:00 (79200) and
                ' stop 23:30 (84600) give 5400. A stop of 01:00 (3600) is not greater than 79200,
                ' so it becomes 86400 - 79200 + 3600 = 10800.
                If prevStopOffset > start1Sec Then
                    prevStopOffset = prevStopOffset - start1Sec
                Else
                    prevStopOffset = ((24 * 3600) - start1Sec) + prevStopOffset
                End If

                startOffset = ((tmRecStart2.Value.Hour * 3600) + (tmRecStart2.Value.Minute * 60))
                ' Applies the same wrap to the new start. A start of 01:00 after a 22:00 first
                ' start gives 10800, and a start equal to start 1 gives a full 86400.
                If startOffset > start1Sec Then
                    startOffset = startOffset - start1Sec
                Else
                    startOffset = ((24 * 3600) - start1Sec) + startOffset
                End If
                ' Start 23:00 after start 22:00 and stop 23:30 gives 3600 < 5400, so it is
                ' rejected. A start exactly at the previous stop is accepted.
                If startOffset < prevStopOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", "Utility")

                    ' A rejected start is reset to the previous stop's hour and minute on today's
                    ' date.
                    tmRecStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
                End If


                ' A new bitmap sized to picBoxRec is drawn first by drawTableRec and then by
                ' brushItvRec, whether or not the start was corrected.
                Dim bmp As New System.Drawing.Bitmap(picBoxRec.Width, picBoxRec.Height)

                drawTableRec(bmp)

                brushItvRec(bmp)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same check for start 3 against stop 2, still measured from start 1, and run only when at
    ''' least three intervals are set.
    ''' </summary>
    Private Sub tmRecStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart3.Validated
        If RecordMode.Text = "Multi-Interval" Then
            If numTotalRec.Value >= 3 Then


                Dim start1Sec As Integer = 0
                Dim prevStopOffset As Integer = 0
                Dim startOffset As Integer = 0
                start1Sec = ((tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60))
                prevStopOffset = ((tmRecStop2.Value.Hour * 3600) + (tmRecStop2.Value.Minute * 60))
                If prevStopOffset > start1Sec Then
                    prevStopOffset = prevStopOffset - start1Sec
                Else
                    prevStopOffset = ((24 * 3600) - start1Sec) + prevStopOffset
                End If

                startOffset = ((tmRecStart3.Value.Hour * 3600) + (tmRecStart3.Value.Minute * 60))
                If startOffset > start1Sec Then
                    startOffset = startOffset - start1Sec
                Else
                    startOffset = ((24 * 3600) - start1Sec) + startOffset
                End If
                ' Rejects start 3 when it falls before stop 2 on the wrapped scale that starts at
                ' start 1.
                If startOffset < prevStopOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", "Utility")

                    ' Resets start 3 to stop 2's hour and minute on today's date.
                    tmRecStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
                End If


                Dim bmp As New System.Drawing.Bitmap(picBoxRec.Width, picBoxRec.Height)

                drawTableRec(bmp)

                brushItvRec(bmp)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check for start 4 against stop 3, measured from start 1, and run only when at least
    ''' four intervals are set.
    ''' </summary>
    Private Sub tmRecStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart4.Validated
        If RecordMode.Text = "Multi-Interval" Then
            If numTotalRec.Value >= 4 Then


                Dim start1Sec As Integer = 0
                Dim prevStopOffset As Integer = 0
                Dim startOffset As Integer = 0
                start1Sec = ((tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60))
                prevStopOffset = ((tmRecStop3.Value.Hour * 3600) + (tmRecStop3.Value.Minute * 60))
                If prevStopOffset > start1Sec Then
                    prevStopOffset = prevStopOffset - start1Sec
                Else
                    prevStopOffset = ((24 * 3600) - start1Sec) + prevStopOffset
                End If

                startOffset = ((tmRecStart4.Value.Hour * 3600) + (tmRecStart4.Value.Minute * 60))
                If startOffset > start1Sec Then
                    startOffset = startOffset - start1Sec
                Else
                    startOffset = ((24 * 3600) - start1Sec) + startOffset
                End If
                If startOffset < prevStopOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", "Utility")

                    ' Resets start 4 to stop 3's hour and minute, as the other validators do.
                    tmRecStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
                End If


                Dim bmp As New System.Drawing.Bitmap(picBoxRec.Width, picBoxRec.Height)

                drawTableRec(bmp)

                brushItvRec(bmp)
            End If
        End If
    End Sub

End Class
