' Menu, toolbar and control handlers of the main form for a USB-connected logger: each checks the
' connection, sends an ASCII command ending in a carriage return through mHwConfig.CurrentChannel
' with a receive timeout of 1000, and judges success by a marker such as "SVCR>OK" found anywhere
' in the decoded reply. Writing registers runs the network, digital, analog and calendar
' programming steps in that order and then the save command, stopping at the first failure. The
' clock panel starts or stops clock output and reads back or sends a signed calibration index, and
' a separate button saves to flash. A weekly chart of recording intervals is rebuilt by
' drawTableRec and then brushItvRec, on a fresh bitmap and in that order, whenever a start or stop
' time or a weekday box changes or a file is imported. Combo handlers refill averaging choices and
' set panel visibility from the selected text.
Imports MELVANEX.basic
Imports MELVANEX.serial
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports CommonClass
Imports httpClient

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "CL32 Utility Tool Functions"
#Region "CL32 Function"

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Write Register"
    '   Function	:   Write the register from PC to CL32 via USB
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Guards against both a missing channel and a closed one before anything is validated or
        ' sent; the same pair of checks opens each handler below that talks to the device, and
        ' each shows the same message and returns.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If


        ' Both schedule checks run before the confirmation prompt, so a schedule that fails either
        ' check is refused before anything is sent; both failures show the same message.
        If chkRecordInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        End If


        If chkUploadInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        End If

        ' Answering No leaves the device untouched; Yes starts the write sequence.
        If MessageBox.Show("Do you want to write register?", "Utility", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

        ' Every failure inside this block is turned into an exception whose text the Catch shows
        ' once, and the Finally hides the progress bar whether the write completed or stopped part
        ' way.
        Try
            progressBar.Visible = True
            progressBar.Value = 0

            ' The connection is checked again after the prompt, since the port can close while the
            ' dialog is open; this time the failure is thrown so it takes the common error path.
            If mHwConfig.CurrentChannel Is Nothing = True Then
                Throw New Exception("USB Port is disconnected")
            ElseIf mHwConfig.CurrentChannel.Connected = False Then
                Throw New Exception("USB Port is disconnected")
            End If

            ' Progress increments are 4, 20, 16, 20, 16 and then 16 again after the save command
            ' is sent, 92 in all; PerformStep stops at Maximum, and the bar is set to Maximum once
            ' the save succeeds.
            progressBar.Step = 4
            progressBar.PerformStep()

            ' Values not held by data binding are copied in before UpdateRegData runs, and both
            ' happen before the first Write step, so the groups written below come from the
            ' current form contents.
            Call SetToNonBindingData()
            mHwConfig.UpdateRegData()
            ' Each DoRegProg step returns False on failure and leaves its reason in ErrMessage;
            ' the first failing step ends the sequence, so later groups are not written and the
            ' save command is not sent.
            If (mHwConfig.DoRegProg("WriteNetwork", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()

            If (mHwConfig.DoRegProg("WriteDigital", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()

            If (mHwConfig.DoRegProg("WriteAnalog", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()
            ' Calendar is the last register group; only after all four groups succeed does the
            ' save command go out.
            If (mHwConfig.DoRegProg("WriteCalendar", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()

            'Save config
            Dim dataSend As Byte() = Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
            ' The save command is "#FFSVCR" plus a carriage return; the reply comes back as raw
            ' bytes and is decoded as ASCII.
            Dim dataRcv As Byte()
            Dim strRcv As String
            ' The receive timeout is set on the shared channel before sending; every command in
            ' this file sets the same value before its own send.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            ' A failed send raises the channel's own ErrMessage rather than the register object's.
            If mHwConfig.CurrentChannel.SendMessage(dataSend) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            progressBar.PerformStep()

            dataRcv = mHwConfig.CurrentChannel.GetByteData
            strRcv = Encoding.ASCII.GetString(dataRcv)

            ' The marker may sit anywhere in the reply, so extra characters before or after it do
            ' not change the outcome; any reply without it is reported as a failed save.
            If strRcv.Contains("SVCR>OK") = False Then
                Throw New Exception("Save config fail")
            End If

            ' Reached only when every step succeeded, so a full bar means the registers were
            ' written and the save was acknowledged.
            progressBar.Value = progressBar.Maximum

            MessageBox.Show("Save Config OK", "Utility")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs after both success and failure.
            progressBar.Visible = False
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   mnImport_Click
    '   Function	:   Import the register from file which saved from PC
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnImport.Click
        ' The file is loaded first so the chart is redrawn from the imported times and weekday
        ' boxes: a new bitmap the size of the picture box gets the empty grid, then the interval
        ' fills.
        Call Import_Config_File()
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        Call brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   mnExport_Click
    '   Function	:   Export the register from CL32 to file
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExport.Click
        ' Delegates wholly to Export_Config_File.
        Call Export_Config_File()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   mnRemote_Click
    '   Function	:   Remote Client
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnRemote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnRemote.Click, mnRemote.Click
        ' The port is read from the numeric control and passed to the client as text, so a value
        ' of 8080 becomes "8080".
        Dim portnumber As Decimal = numPort.Value
        Dim tmpClient As httpClient.Client = Nothing
        ' The wait cursor is shown first, and each exit path below restores the default cursor.
        setWaitCursor()

        ' mClientCnt works as a single-instance flag: when it is not 0 the click only resets the
        ' cursor. It becomes 1 once a client is built and this handler does not set it back after
        ' a successful start; clearInstanceNumber is the callback handed to Run.
        If (mClientCnt = 0) Then
            Try
                Dim targetDev As String = ""
                ' Only the CL29 and CL32 model names are accepted; any other value leaves
                ' targetDev empty and the handler returns without a message. A DataSource that is
                ' not a bcSystemInfo raises an exception here, which the Catch treats like a
                ' failed client.
                If CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29" Then
                    targetDev = "CL29"
                ElseIf CType(BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32" Then
                    targetDev = "CL32"
                End If

                If targetDev <> "" Then
                    ' The client gets host, path, port, model, group name and key from the form,
                    ' plus three fixed flags whose meaning lies in httpClient.Client.
                    tmpClient = New httpClient.Client(txtHostName.Text, txtPath.Text, portnumber.ToString(), targetDev, txtGroupName.Text, txtGroupKey.Text, False, True, True)
                    mClientCnt = 1
                Else
                    setDefaultCursor()
                    Exit Sub
                End If
            Catch
                ' Any exception while building the client resets the flag so a later click can try
                ' again, and the handler returns silently.
                mClientCnt = 0
                setDefaultCursor()
                Exit Sub
            End Try

            ' Tag carries this form to the client, and the form is disabled before Run starts,
            ' which blocks input to it while the remote session runs.
            tmpClient.Tag = Me
            Me.Enabled = False
            tmpClient.Run(New httpClient.clearInstanceNumber(AddressOf clearInstanceNumber))
            ' The local reference is dropped once Run returns; the client is not kept in a field.
            tmpClient = Nothing
        End If
        setDefaultCursor()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   mnRTC_Click
    '   Function	:   Real Time Clock
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRTC.Click
        'For readjusting frq of  CL32 oscillator
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   mnAiComp_Click
    '   Function	:   AI Comp panel
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub mnAiComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAiComp.Click
        'For analog calibration panel
        mHwConfig.CompDisp.ShowDialog()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   tmrShowSt_Tick
    '   Function	:   Clear the status label
    '   Called by	:   Timer
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        ' The status label is cleared once and the timer turns itself off, so a message is cleared
        ' a single tick after the timer is started.
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   radio button "Status and Counter"
    '   Function	:   Show DI Mode as status
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub radDi1Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Status.CheckedChanged
        ' The On and Off labels and text boxes for input 1 are shown only while the status radio
        ' is checked; this handler and radDi1Counter_CheckedChanged both test radDi1Status, so
        ' either event leaves the fields in the same state.
        If radDi1Status.Checked = True Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   radio button "Status and Counter"
    '   Function	:   Show DI Mode as counter
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub radDi1Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Counter.CheckedChanged
        ' Tests radDi1Status rather than its own radio: in status mode the On/Off fields show and
        ' the totalizer group hides with its enable box cleared, so status mode never keeps
        ' totalizing enabled; otherwise the On/Off fields hide and the totalizer group appears
        ' with its box left as it was.
        If radDi1Status.Checked = True Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
            grpTotal1.Visible = False
            chkTotal1En.Checked = False
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
            grpTotal1.Visible = True
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   radio button "Status and Counter"
    '   Function	:   Show DI Mode as status
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub radDi2Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Status.CheckedChanged
        ' Same rule as input 1, applied to input 2's On and Off fields.
        If radDi2Status.Checked = True Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   radio button "Status and Counter"
    '   Function	:   Show DI Mode as counter
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub radDi2Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Counter.CheckedChanged
        ' Same as the input 1 counter handler, for input 2: status mode hides grpTotal2 and clears
        ' chkTotal2En, while counter mode shows the group without touching the box.
        If radDi2Status.Checked = True Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
            grpTotal2.Visible = False
            chkTotal2En.Checked = False
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
            grpTotal2.Visible = True
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   combobox "Commands"
    '   Function	:   Control remote panel visible
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cbxCommand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCommand.SelectedIndexChanged

        ' Matches on text contained in the selection: a command containing "Create device" shows
        ' the create panel and hides chkRemain, one containing "Edit device" shows only chkRemain,
        ' and every other command hides both.
        If cbxCommand.Text.Contains("Create device") = True Then
            pnlCreate.Visible = True
            chkRemain.Visible = False
        ElseIf cbxCommand.Text.Contains("Edit device") = True Then
            pnlCreate.Visible = False
            chkRemain.Visible = True
        Else
            pnlCreate.Visible = False
            chkRemain.Visible = False
        End If

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Toolbar button "RTC"
    '   Function	:   Real Time Clock
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub tsBtnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRTC.Click
        'For readjusting frq of  CL32 oscillator
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Run" or "Stop"
    '   Function	:   Start to generate clock output or stop
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub btnGenClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenClk.Click

        ' Clock output needs a live channel; a missing or closed one ends the handler with the
        ' disconnected message and nothing is sent.
        If mHwConfig.CurrentChannel Is Nothing = True Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Try

            ' The command follows the button caption: "Run" sends TGEN with 01 and "Stop" sends it
            ' with 00. The caption changes only after the device answers, so a failed command
            ' leaves it as it was.
            Dim dataSend() As Byte = New Byte(0) {}
            Dim dataRcv() As Byte
            Dim reply As String

            If btnGenClk.Text.Contains("Run") = True Then
                dataSend = Encoding.ASCII.GetBytes("#FFTGEN01" + vbCr)
            ElseIf btnGenClk.Text.Contains("Stop") = True Then
                dataSend = Encoding.ASCII.GetBytes("#FFTGEN00" + vbCr)
            End If

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(dataSend) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            dataRcv = mHwConfig.CurrentChannel.GetByteData

            reply = Encoding.ASCII.GetString(dataRcv)

            ' On "TGEN>OK" the caption flips, and the frequency box and the calibrate and save
            ' buttons are enabled only while output runs, so calibration is offered only with the
            ' clock output on; any other reply is reported as a failed command and changes
            ' nothing.
            If reply.Contains("TGEN>OK") = True Then

                If btnGenClk.Text.Contains("Run") = True Then
                    btnGenClk.Text = "Stop"
                    txtFreq.Enabled = True
                    btnCalRtc.Enabled = True
                    btnSvRtc.Enabled = True
                ElseIf btnGenClk.Text.Contains("Stop") = True Then
                    btnGenClk.Text = "Run"
                    txtFreq.Enabled = False
                    btnCalRtc.Enabled = False
                    btnSvRtc.Enabled = False
                End If

            Else
                Throw New Exception("Send command fail")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
            Exit Sub
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Read Cal. Value"
    '   Function	:   Read back calibration value which saved from flash memory
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub btnRdCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdCalRtc.Click

        If mHwConfig.CurrentChannel Is Nothing = True Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Try

            Dim dataSend() As Byte
            Dim dataRcv() As Byte
            Dim reply As String
            ' The reply carries two hex byte fields after "TREA>": the first is the sign flag and
            ' the second the magnitude.
            Dim signByte As Byte = 0  'bit 7
            Dim calRtcVal As Byte = 0
            Dim calRtc As SByte = 0

            ' For example, 
            ' Input = #FFTREA 
            ' Output = TREA>0000
            '          TREA<00 => bit0~6 calRTC distance to 0
            '                     bit7 calRTC sign '0' is plus, '1' is negative

            dataSend = Encoding.ASCII.GetBytes("#FFTREA" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(dataSend) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            dataRcv = mHwConfig.CurrentChannel.GetByteData

            reply = Encoding.ASCII.GetString(dataRcv)
            'Check TREA>0XXX
            If reply.Contains("TREA>0") = True Then

                ' Fixed offsets assume the reply starts with "TREA>": characters 5-6 are the sign
                ' and 7-8 the magnitude, both hex. "TREA>0105" gives sign 1 and value 5, shown as
                ' -5; "TREA>0012" gives sign 0 and 0x12 = 18, shown as 18. A shorter reply or
                ' non-hex characters raise an exception that the Catch reports.
                signByte = Convert.ToByte(reply.Substring(5, 2), 16)
                calRtcVal = Convert.ToByte(reply.Substring(7, 2), 16)
                ' Only the low six bits are kept, giving 0 to 63, the same range btnCalRtc_Click
                ' allows for the index; 0x45 becomes 0x05 = 5.
                calRtcVal = calRtcVal And &H3F
                ' A sign byte other than 0 or 1 leaves calRtc at 0, so the box then shows 0.
                If signByte = 0 Then
                    calRtc = calRtcVal     ' plus value
                ElseIf signByte = 1 Then
                    calRtc = calRtcVal * -1 ' negative value
                End If

                txtCalRtc.Text = calRtc.ToString

            Else
                Throw New Exception("Send command fail")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
            Exit Sub
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Calibrate"
    '   Function	:   Write the compensation value to CL32 for making RTC change rate is 0
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub btnCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalRtc.Click

        If mHwConfig.CurrentChannel Is Nothing = True Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Try
            Dim inputvalue As Single = 0
            Dim outputvalue As Single = 0
            Dim tmpIndex As Byte = 0
            Dim dataSend() As Byte
            Dim dataRcv() As Byte
            Dim strSnd As String = ""
            Dim reply As String

            ' Text that cannot be read as a number is refused before the Single conversion below,
            ' and the Catch shows the message.
            If Not IsNumeric(txtFreq.Text) Then
                Throw New Exception("Please put number only")
            End If

            ' Freq * 512 * 8 = 4096000 => Osc. frequency (4.096MHz)   
            ' value unit is '1'
            ' outputvalue = (4096000 - inputvalue) / 512     
            ' inputvalue  = (512 * outputvalue)   + 4096000   
            ' output unit is 'ppm','1000*(-1)ppm', 1ppm= 0.000001
            inputvalue = CType(txtFreq.Text, Single)

            ' The entered value is compared with 512 and the relative difference turned into ppm:
            ' for 511.99, (512 - 511.99) / 512 is about 0.0000195, times 1,000,000 about 19.5 ppm.
            ' A reading below 512 gives a positive result, taken as slow; above 512 a negative
            ' one, taken as fast.
            outputvalue = (512 - inputvalue) / 512    ' output unit is '1'
            outputvalue = outputvalue * (1000000)   ' Change to ppm

            ' dataSend is made one byte long so the index byte can be copied into it and handed to
            ' ConvByteToAscii.
            dataSend = New Byte(0) {}
            ' Slow
            If outputvalue >= 0 Then

                ' Change frequency to tmpIndex from 0 to 63 
                ' Each index value(1~63) only increases 4.069ppm for RTC 1Hz
                ' So output value should be Relative tmpIndex, index '0' is maximum.
                ' Ex: 0 => 0  , 63 => 61.74
                tmpIndex = outputvalue / (4.069)    ' Each index value(1~63) only increases 4.069ppm for RTC 1Hz

                ' tmpIndex is a Byte, so the quotient is rounded to a whole number on assignment:
                ' 19.5 / 4.069 = 4.8 becomes 5. Quotients above 63.5 and up to about 255 pass the
                ' conversion and are stopped here; larger ones overflow the Byte and reach the
                ' Catch as an overflow error.
                If tmpIndex > 63 Then
                    Throw New Exception("Error is over range")
                End If

                ' The first byte of the array GetBytes returns holds the index value on a
                ' little-endian machine, and only that byte is copied.
                Array.ConstrainedCopy(BitConverter.GetBytes(tmpIndex), 0, dataSend, 0, 1)
                strSnd = ConvByteToAscii(dataSend)
                ' Slow corrections go out as TCAL with 00 followed by the index text from
                ' ConvByteToAscii.
                dataSend = Encoding.ASCII.GetBytes("#FFTCAL00" + strSnd + vbCr)

            Else    ' Fast
                ' Change frequency to tmpIndex from 0 to 63 
                ' Each index value(1~63) only speeds 2.035ppm for RTC 1Hz
                ' So output value should be Relative tmpIndex, index '0' is minimum.
                ' Ex: 0 => 0 , 63 => 63
                tmpIndex = (outputvalue / (2.035)) * (-1)     ' Each index value(1~63) only speeds 2.035ppm for RTC 1Hz

                ' For a fast clock the ppm value is negative, so the quotient is negated to keep
                ' the index positive: 512.01 gives about -19.5 ppm, / 2.035 = -9.6, negated 9.6,
                ' rounded to 10. Each step here is 2.035 ppm against 4.069 on the slow side, so
                ' the same error needs about twice as many steps.
                If tmpIndex > 63 Then
                    Throw New Exception("Error is over range")
                End If

                Array.ConstrainedCopy(BitConverter.GetBytes(tmpIndex), 0, dataSend, 0, 1)
                strSnd = ConvByteToAscii(dataSend)
                ' Fast corrections use 01 in place of 00; the direction travels in this field and
                ' the index itself is always sent as a positive number.
                dataSend = Encoding.ASCII.GetBytes("#FFTCAL01" + strSnd + vbCr)
            End If

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(dataSend) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            dataRcv = mHwConfig.CurrentChannel.GetByteData

            reply = Encoding.ASCII.GetString(dataRcv)

            ' The reply must contain "TCAL>OK" or a failure message appears; success shows no
            ' message. No save command is sent here; btnSvRtc_Click sends it.
            If reply.Contains("TCAL>OK") = False Then
                Throw New Exception("Send command fail")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
            Exit Sub
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Save to Flash"
    '   Function	:   Save configuration of all register which writed to CL32 from PC and register value of harware configured setting
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub btnSvRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvRtc.Click

        ' Sends the same save command that ends mnWrite_Click, but on its own, after a Yes to the
        ' prompt.
        Dim strPromptMsg As String = "Do you want to save register into flash?"
        Dim dialogResult As DialogResult = MessageBox.Show(strPromptMsg, "Utility", MessageBoxButtons.YesNo)

        If dialogResult = Windows.Forms.DialogResult.No Then Exit Sub

        Dim dataSend As Byte() = Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
        Dim dataRcv As Byte()
        Dim strRcv As String
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        ' A send failure shows the channel's message; a reply without "SVCR>OK" ends the handler
        ' with no message at all.
        If mHwConfig.CurrentChannel.SendMessage(dataSend) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If

        dataRcv = mHwConfig.CurrentChannel.GetByteData
        strRcv = Encoding.ASCII.GetString(dataRcv)

        If strRcv.Contains("SVCR>OK") = True Then
            MessageBox.Show("Save Config OK", "Utility")
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   drawTableRec
    '   Function	:   Draw to picture box for views operator
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub drawTableRec(ByRef bmp As Bitmap)
        ' The grid is eight columns by 25 rows: row 0 holds weekday names over columns 1 to 7,
        ' Sunday first, and column 0 holds hour labels for rows 1 to 24. The font is disposed
        ' inside the Using block once drawing ends.
        Dim fnt As New Font("Microsoft Sans Sarif", 8, FontStyle.Regular)
        ' Seven header colours, one per weekday, indexed by column minus one.
        Dim brs As Brush() = New Brush() {Brushes.Red, Brushes.Yellow, Brushes.Pink, Brushes.Green, Brushes.Orange, Brushes.LightBlue, Brushes.Violet}
        Dim week As String() = New String() {weekDay.Sunday.ToString, weekDay.Monday.ToString, weekDay.Tuesday.ToString, _
                                             weekDay.Wednesday.ToString, weekDay.Thursday.ToString, weekDay.Friday.ToString, weekDay.Saturday.ToString}
        ' The new bitmap replaces the picture box image and the old one is disposed, unless it is
        ' the same object, because disposing the bitmap still on display would break its painting.
        Dim oldImage As Image = picBoxRec.Image
        picBoxRec.Image = bmp
        If oldImage IsNot Nothing AndAlso oldImage IsNot bmp Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(picBoxRec.Image)
            ' The area is painted white first so nothing from an earlier chart shows through.
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, 321, 301))
            For y As Integer = 0 To 24
                For x As Integer = 0 To 7
                    ' Fill rectangles sit one pixel inside each cell so the black outlines drawn
                    ' on the cell edge stay visible.
                    Dim fillRec As New Rectangle(x * XWIDTH + 1, y * YHEIGH + 1, XWIDTH - 1, YHEIGH - 1)
                    'draw top label
                    If y = 0 Then
                        g.DrawRectangle(Pens.Black, x * XWIDTH, y * YHEIGH, XWIDTH, YHEIGH)
                        If x > 0 Then
                            g.FillRectangle(brs(x - 1), fillRec)
                            If x = 6 Then
                                ' Column 6 is Friday, whose label is drawn 3 pixels further right
                                ' than the others.
                                g.DrawString(week(x - 1), fnt, Brushes.Black, x * XWIDTH + 7 + 3, 0.0)
                            Else
                                g.DrawString(week(x - 1), fnt, Brushes.Black, x * XWIDTH + 7, 0.0)
                            End If
                        End If
                    End If
                    'draw left label
                    If x = 0 Then
                        g.DrawRectangle(Pens.Black, x * XWIDTH, y * YHEIGH, XWIDTH, YHEIGH)
                        If y > 0 Then
                            ' Rows above 12 hold 12:00 to 23:00 and get a coral background; rows 1
                            ' to 12 hold 00:00 to 11:00 and get green. The label shows y minus 1
                            ' as two digits, so row 1 reads 00:00 and row 24 reads 23:00.
                            If y > 12 Then
                                g.FillRectangle(Brushes.LightCoral, fillRec)
                            Else
                                g.FillRectangle(Brushes.SpringGreen, fillRec)
                            End If
                            g.DrawString((y - 1).ToString("00") + ":00", fnt, Brushes.Black, 3, y * YHEIGH + 0)
                        End If

                    End If

                    ' Body cells get a black right edge and a khaki bottom edge, and the last hour
                    ' row gets a black bottom line that closes the grid.
                    If x > 0 AndAlso y > 0 Then
                        g.DrawLine(Pens.Black, (x + 1) * XWIDTH, y * YHEIGH, (x + 1) * XWIDTH, (y + 1) * YHEIGH)
                        g.DrawLine(Pens.Khaki, x * XWIDTH, (y + 1) * YHEIGH, (x + 1) * XWIDTH, (y + 1) * YHEIGH)
                        If y = 24 Then
                            g.DrawLine(Pens.Black, x * XWIDTH, (y + 1) * YHEIGH, (x + 1) * XWIDTH, (y + 1) * YHEIGH)
                        End If
                    End If
                Next x
            Next y
            fnt.Dispose()
        End Using
        ' Invalidate makes the picture box repaint with the finished grid.
        picBoxRec.Invalidate()
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   brushItvRec
    '   Function	:   Loop record interval for drawing pic box
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub brushItvRec(ByRef bmp As Bitmap)
        ' The start and stop values and pixel offset set here are replaced inside the loop before
        ' use; only the brushes and shiftToNextDay carry meaning from one interval to the next.
        Dim fnt As New Font("Microsoft Sans Sarif", 8, FontStyle.Regular)
        Dim brs As Brush() = New Brush() {Brushes.LightGray, Brushes.Tan, Brushes.Wheat, Brushes.Gold, Brushes.LimeGreen, Brushes.DodgerBlue}
        Dim shiftToNextDay As Boolean = False
        Dim stHr As Integer = tmRecStart1.Value.Hour + 1
        Dim stMin As Integer = tmRecStart1.Value.Minute
        Dim endHr As Integer = tmRecStop1.Value.Hour + 1
        Dim endMin As Integer = tmRecStop1.Value.Minute
        Dim stSec As Integer = (stHr * 3600) + (stMin * 60)
        Dim endSec As Integer = (endHr * 3600) + (stMin * 60)
        Dim y As Integer = (stHr * YHEIGH) + (stMin) + 1
        Dim TotalHourYAxis As Integer = 0
        Dim TotalHourStarter As Integer = 0
        ' drawTableRec already put bmp on display, so the fills land on the same grid bitmap; this
        ' method has to run after drawTableRec on that bitmap or the grid would be missing.
        picBoxRec.Image = bmp

        ' Nothing is brushed when recStartTime is Nothing. Otherwise intervals 0 to numTotalRec -
        ' 1 are drawn in turn, each with its start from recStartTime(k), its stop from
        ' recStopTime(k) and colour brs(k) from a six-entry table.
        If Not IsNothing(recStartTime) Then
            For k As Integer = 0 To CType(numTotalRec.Value - 1, Integer)

                stHr = recStartTime(k).Value.Hour
                stMin = recStartTime(k).Value.Minute
                endHr = recStopTime(k).Value.Hour
                endMin = recStopTime(k).Value.Minute
                ' Times become seconds since midnight for the comparisons: 08:30 is 30600 and
                ' 10:00 is 36000.
                stSec = (stHr * 3600) + (stMin * 60)
                endSec = (endHr * 3600) + (endMin * 60)

                ' Once shiftToNextDay is True it stays True for the rest of the loop, so every later
                ' interval is drawn in the next day's column.
                If shiftToNextDay = False Then
                    ' An interval that starts before the previous one stopped counts as falling on
                    ' the next day, e.g. a previous stop at 23:00 (82800) and this start at 01:00
                    ' (3600).
                    If k > 0 Then
                        If ((recStopTime(k - 1).Value.Hour * 3600) + (recStopTime(k - 1).Value.Minute * 60)) > stSec Then
                            shiftToNextDay = True
                        End If
                    End If
                End If

                ' Minutes become five-minute steps of one pixel each. Integer /= divides in
                ' floating point and rounds back, so 30 becomes 6 and 38 (7.6) becomes 8.
                stMin /= 5
                endMin /= 5
                ' Row 0 is the weekday header, so hour h starts at row h + 1, and the extra pixel
                ' keeps the fill inside the grid line; 08:30 gives 9 * YHEIGH + 6 + 1.
                y = ((stHr + 1) * YHEIGH) + stMin + 1
                TotalHourYAxis = 0
                TotalHourStarter = 0

                ' A start inside an hour first covers the rest of that hour, YHEIGH - stMin
                ' pixels, and counting continues from the next full hour: for 08:30 that is YHEIGH
                ' - 6, and stHr becomes 9.
                If stMin > 0 Then
                    TotalHourYAxis += YHEIGH - stMin
                    stHr += 1
                End If

                ' Equal start and stop is treated as a whole day only for the first interval: it
                ' runs from the start to midnight and from midnight to the stop in the next
                ' column. For later intervals only the partial hour added above is drawn.
                If stSec = endSec Then
                    If k = 0 Then
                        TotalHourYAxis += ((24 - stHr) * YHEIGH)
                        TotalHourStarter += (endHr * YHEIGH) + endMin
                    End If
                ElseIf stSec < endSec Then
                    ' Same-day interval: whole hours between the adjusted start hour and the stop
                    ' hour, plus the stop's five-minute steps. 08:30 to 10:00 gives (YHEIGH - 6) +
                    ' (10 - 9) * YHEIGH + 0, so the bar ends exactly on the 10:00 row line.
                    TotalHourYAxis += (endHr - stHr) * YHEIGH
                    TotalHourYAxis += endMin
                Else
                    ' A stop earlier than the start crosses midnight: the first part runs to the
                    ' bottom of the chart, (24 - stHr) rows, and TotalHourStarter holds the part
                    ' after midnight, so 22:00 to 02:00 gives 2 rows before and 2 rows after.
                    TotalHourYAxis += ((24 - stHr) * YHEIGH)
                    TotalHourStarter += (endHr * YHEIGH) + endMin
                End If

                Using g As Graphics = Graphics.FromImage(picBoxRec.Image)
                    ' Columns 1 to 7 follow the weekday boxes in chkRecWeeks at index x - 1; only
                    ' checked days are filled, and each filled block gets black lines at its top
                    ' and bottom when it has height.
                    For x As Integer = 1 To 7
                        If chkRecWeeks(x - 1).Checked = True Then
                            ' Shifted intervals go one column to the right, and column 7 wraps to
                            ' column 1 at pixel XWIDTH + 1.
                            If shiftToNextDay = True Then 'last interval
                                ' Shifted intervals move one column right, and Saturday in column
                                ' 7 wraps to Sunday in column 1.
                                If x = 7 Then
                                    g.FillRectangle(brs(k), New Rectangle(XWIDTH + 1, y, XWIDTH - 1, TotalHourYAxis))
                                    If TotalHourYAxis > 0 Then
                                        g.DrawLine(Pens.Black, XWIDTH, y - 1, XWIDTH * 2, y - 1)
                                        g.DrawLine(Pens.Black, XWIDTH, y + TotalHourYAxis - 1, XWIDTH * 2, y + TotalHourYAxis - 1)
                                    End If
                                Else
                                    g.FillRectangle(brs(k), New Rectangle(((x + 1) * XWIDTH) + 1, y, XWIDTH - 1, TotalHourYAxis))
                                    If TotalHourYAxis > 0 Then
                                        g.DrawLine(Pens.Black, (x + 1) * XWIDTH, y - 1, (x + 2) * XWIDTH, y - 1)
                                        g.DrawLine(Pens.Black, (x + 1) * XWIDTH, y + TotalHourYAxis - 1, (x + 2) * XWIDTH, y + TotalHourYAxis - 1)
                                    End If
                                End If
                            Else
                                ' An unshifted interval fills its own day's column from y
                                ' downwards, TotalHourYAxis pixels tall.
                                g.FillRectangle(brs(k), New Rectangle((x * XWIDTH) + 1, y, XWIDTH - 1, TotalHourYAxis))
                                If TotalHourYAxis > 0 Then
                                    g.DrawLine(Pens.Black, x * XWIDTH, y - 1, (x + 1) * XWIDTH, y - 1)
                                    g.DrawLine(Pens.Black, x * XWIDTH, y + TotalHourYAxis - 1, (x + 1) * XWIDTH, y + TotalHourYAxis - 1)
                                End If
                                ' The part after midnight is drawn from the top row, at pixel YHEIGH + 1,
                                ' of the next day's column, with column 7 wrapping to column 1.
                                If TotalHourStarter > 0 Then
                                    ' The after-midnight part starts at the first hour row, YHEIGH
                                    ' + 1, in the following day's column, with Saturday wrapping
                                    ' to Sunday.
                                    If x = 7 Then
                                        g.FillRectangle(brs(k), New Rectangle(XWIDTH + 1, YHEIGH + 1, XWIDTH - 1, TotalHourStarter))
                                        If TotalHourStarter > 0 Then
                                            g.DrawLine(Pens.Black, XWIDTH, YHEIGH, XWIDTH * 2, YHEIGH)
                                            g.DrawLine(Pens.Black, XWIDTH, YHEIGH + TotalHourStarter, XWIDTH * 2, YHEIGH + TotalHourStarter)
                                        End If
                                    Else
                                        g.FillRectangle(brs(k), New Rectangle(((x + 1) * XWIDTH) + 1, YHEIGH + 1, XWIDTH - 1, TotalHourStarter))
                                        If TotalHourStarter > 0 Then
                                            g.DrawLine(Pens.Black, (x + 1) * XWIDTH, YHEIGH, (x + 2) * XWIDTH, YHEIGH)
                                            g.DrawLine(Pens.Black, (x + 1) * XWIDTH, YHEIGH + TotalHourStarter, (x + 2) * XWIDTH, YHEIGH + TotalHourStarter)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End Using
                ' A repaint is requested once per interval, after its fills for all checked days.
                picBoxRec.Invalidate()

                ' Set only after drawing, so the interval that crosses midnight keeps its own
                ' column and only the intervals after it move.
                If stSec > endSec Then
                    shiftToNextDay = True
                End If
            Next
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Timer of recording starting time
    '   Function	:   Show interval for choice
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub tmRecStart1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart1.Validated
        ' A fresh bitmap is built each time and handed to drawTableRec, which puts it on display
        ' and disposes the previous image; brushItvRec then draws on the same bitmap. The start
        ' picker redraws on Validated, once focus leaves it.
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Timer of recording stoting time
    '   Function	:   Show interval for choice
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub tmRecStop1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop1.ValueChanged
        ' Same redraw as for the start time, but on every value change of the stop picker.
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecSun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecSun.CheckedChanged
        ' Each weekday box redraws the whole chart from an empty grid, so unticking a day removes
        ' its fills as well as ticking adds them.
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecMon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecMon.CheckedChanged
        ' Same full redraw, for the Monday box.
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecTue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecTue.CheckedChanged
        ' Same full redraw, for the Tuesday box.
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecWed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecWed.CheckedChanged
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecThu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecThu.CheckedChanged
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecFri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecFri.CheckedChanged
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Redraw recording interval chart when a week day is checked
    '   Called by	:   Event by operator
    '   Calls	    :   drawTableRec,brushItvRec
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub chkRecSat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecSat.CheckedChanged
        Dim newBmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        Call drawTableRec(newBmp)
        brushItvRec(newBmp)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub recAverage_AddItems(ByVal ch As Integer)
        ' The list is cleared first so choices from an earlier interval never remain. Each offered
        ' average count divides the interval's number of units: "20 second" gives 1, 2, 4, 5, 10
        ' and 20, while "1 minute" and "1 hour" offer the divisors of 60.
        recAverage(ch).Items.Clear()
        If recInterval(ch).Text = "1 second" Then
            recAverage(ch).Items.AddRange(New Object() {1})
        ElseIf recInterval(ch).Text = "2 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf recInterval(ch).Text = "2 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 hour" Then
            ' Text matching none of these leaves the list empty, yet the Text below is still set
            ' to "1".
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        ' The default of 1 is in every list built above.
        recAverage(ch).Text = "1"
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '   Calls	    :   recAverage_AddItems
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmbRecItv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv1.SelectedIndexChanged
        ' Combo 1 maps to index 0 of recInterval and recAverage; each of the five handlers passes
        ' its own zero-based channel.
        recAverage_AddItems(0)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '   Calls	    :   recAverage_AddItems
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmbRecItv2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv2.SelectedIndexChanged
        recAverage_AddItems(1)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '   Calls	    :   recAverage_AddItems
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmbRecItv3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv3.SelectedIndexChanged
        recAverage_AddItems(2)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '   Calls	    :   recAverage_AddItems
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmbRecItv4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv4.SelectedIndexChanged
        recAverage_AddItems(3)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '   Routine     :   Button "Recording Interval"
    '   Function	:   Fill the average combobox items for the selected recording interval
    '   Called by	:   Event by operator
    '   Calls	    :   recAverage_AddItems
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmbRecItv5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv5.SelectedIndexChanged
        recAverage_AddItems(4)
    End Sub
#End Region
#End Region

End Class
