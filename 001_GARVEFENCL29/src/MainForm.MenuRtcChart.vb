' Handles the main form's device menu and toolbar commands, and draws the weekly recording chart.
' Read and write run a fixed sequence of named register programs through mHwConfig over its
' current channel. They move data between device registers, object data and the form's controls.
' Other buttons send single ASCII commands such as #FFSVCR and check the reply text for an OK
' token. Most device actions first require mHwConfig.CurrentChannel to exist and be connected. The
' chart is built in two steps on one bitmap: drawTableRec paints the hour-by-weekday grid and
' installs the bitmap, then brushItvRec paints the intervals on top, so the two are called in that
' order.
Imports System.Text
Imports MELVANEX
Imports GARVEFEN.CL29.FileDefineName
Imports GARVEFEN.CL29.CL29.DataLine

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads each register group from the device in turn and loads the result into the form. Each
    ''' DoRegProg call must succeed before the next starts. The first failure throws with
    ''' mHwConfig.ErrMessage, skips the remaining reads and the UI refresh, and the Finally block
    ''' still hides the progress bar.
    ''' </summary>
    Private Sub mnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If (mHwConfig.CurrentChannel.Connected <> True) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        ' Answering No cancels before any traffic to the device.
        If (MessageBox.Show("Do you want to read register?", "Utility", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
            Return
        End If
        Try
            progressBar.Visible = True
            progressBar.Value = 0
            ' The steps add up to 4+4+20+8+16+8+16 = 76; afterwards the bar is set straight to its
            ' maximum, so the step sizes only shape the visible progress.
            progressBar.Step = 4
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadSystem", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("ReadCalibrate", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            'Update data
            mHwConfig.UpdateObjectData()

            'for object data
            RefreshAllBindingSource()
            ' Runs after UpdateObjectData and the binding refresh, so the controls that are not
            ' data-bound are filled from the same freshly converted object data as the bound ones.
            GetFromNonBindingData()
            progressBar.Value = progressBar.Maximum

            ' draw table record
            Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            ' The chart is rebuilt on a new bitmap because the read may have changed interval
            ' times and weekday checks.
            drawTableRec(bmp)
            brushItvRec(bmp)

            MessageBox.Show("Read config completely", "Utility")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the form's settings to the device and then asks it to save them. Both interval checks
    ''' must pass before the confirmation prompt. Any failing program throws, which skips the later
    ''' writes and the save command.
    ''' </summary>
    Private Sub mnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If (mHwConfig.CurrentChannel.Connected <> True) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If
        If Not chkRecordInterval() Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Return
        End If
        If Not chkUploadInterval() Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Return
        End If

        If (MessageBox.Show("Do you want to write register?", "Utility", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
            Return
        End If

        Try
            progressBar.Visible = True
            progressBar.Value = 0

            ' Repeats the connection test inside Try; a failure here is shown by the Catch like
            ' any other write error.
            If (mHwConfig.CurrentChannel Is Nothing) Then
                Throw New Exception("USB Port is disconnected")
            End If

            If (mHwConfig.CurrentChannel.Connected <> True) Then
                Throw New Exception("USB Port is disconnected")
            End If

            ' get data from UI control to object data
            ' transfer object data to register data

            progressBar.Step = 4
            progressBar.PerformStep()
            ' Order matters: unbound control values are copied into object data first, then
            ' UpdateRegData converts object data into register data, so the write programs send
            ' what the form shows.
            SetToNonBindingData()
            mHwConfig.UpdateRegData()

            ' Only the network, digital, analog and calendar groups are written here; the system
            ' and calibration groups that mnRead reads are not sent.
            If Not mHwConfig.DoRegProg("WriteNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            ' #FFSVCR asks the device to save its configuration. If the reply lacks SVCR>OK the
            ' whole write is reported as failed, even though the register writes before it already
            ' succeeded.
            Dim tmpByteData() As Byte = Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(tmpByteData) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()

            Dim reply As String
            ' The reply bytes are decoded as ASCII, and the token is accepted anywhere in the
            ' text, not only at the start.
            tmpByteData = mHwConfig.CurrentChannel.GetByteData
            reply = Encoding.ASCII.GetString(tmpByteData)
            If Not reply.Contains("SVCR>OK") Then
                Throw New Exception("Save config fail")
            End If
            progressBar.Value = progressBar.Maximum
            MessageBox.Show("Save Config OK", "Utility")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' The chart is redrawn after import because imported settings can change the interval times
    ''' and weekday checks.
    ''' </summary>
    Private Sub mnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnImport.Click, tsBtnImport.Click
        Import_Config_File()

        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub mnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExport.Click, tsBtnExport.Click
        Export_Config_File()
    End Sub

    ''' <summary>
    ''' Starts at most one remote client at a time. mClientCnt becomes 1 once a client is built. It
    ''' stays 0 if the model is neither CL29 nor CL32 or if the constructor throws. The form is
    ''' disabled while the client runs, and clearInstanceNumber is handed to Run as its callback.
    ''' </summary>
    Private Sub mnRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRemote.Click, mnRemote.Click
        'Get port number
        Dim portnum As Decimal = numPort.Value
        Dim ClientOne As httpClient.Client
        ClientOne = Nothing

        If (mClientCnt = 0) Then
            Try
                Dim modelName As String = ""
                If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                    modelName = "CL29"
                ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                    modelName = "CL32"
                End If

                If modelName <> "" Then
                    ' The port number is passed to the client as text, and the last three Boolean
                    ' arguments are fixed values.
                    ClientOne = New httpClient.Client(txtHostName.Text, txtPath.Text, portnum.ToString, modelName, txtGroupName.Text, txtGroupKey.Text, False, True, True)
                    mClientCnt = 1
                End If
            Catch ex As Exception
                mClientCnt = 0
                MessageBox.Show(ex.Message, "Utility")
                Return
            End Try
            ' An unknown model leaves ClientOne as Nothing, so nothing starts and mClientCnt stays
            ' 0.
            If ClientOne Is Nothing Then Return
            ' Tag gives the client a reference to this form.
            ClientOne.Tag = Me
            Me.Enabled = False
            ClientOne.Run(AddressOf Me.clearInstanceNumber)
            ClientOne = Nothing
        End If
    End Sub

    Private Sub mnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

    Private Sub mnAiComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAiComp.Click
        mHwConfig.CompDisp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the status label and disables the timer, so it fires once each time it is enabled.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False

    End Sub

    ''' <summary>
    ''' The on/off labels and text boxes for input 1 are visible only while Status mode is selected.
    ''' </summary>
    Private Sub radDi1Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Status.CheckedChanged
        If radDi1Status.Checked Then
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

    ''' <summary>
    ''' Tests radDi1Status rather than its own button, so visibility follows the Status choice
    ''' whichever button of the pair raised the event.
    ''' </summary>
    Private Sub radDi1Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Counter.CheckedChanged
        If radDi1Status.Checked Then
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

    ''' <summary>
    ''' Same rule for input 2: its on/off fields show only while radDi2Status is checked, and the
    ''' Counter handler below tests that same button.
    ''' </summary>
    Private Sub radDi2Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Status.CheckedChanged
        If radDi2Status.Checked Then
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

    Private Sub radDi2Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Counter.CheckedChanged
        If radDi2Status.Checked Then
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
    ''' <summary>
    ''' Matches by substring, so any entry whose text contains "Create device" shows the create
    ''' panel and any containing "Edit device" shows chkRemain; every other entry hides both.
    ''' </summary>
    Private Sub cbxCommand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCommand.SelectedIndexChanged
        If cbxCommand.Text.Contains("Create device") Then
            pnlCreate.Visible = True
            chkRemain.Visible = False
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            pnlCreate.Visible = False
            chkRemain.Visible = True
        Else
            pnlCreate.Visible = False
            chkRemain.Visible = False
        End If
    End Sub

    Private Sub tsBtnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the device's TGEN state based on the button caption: "Run" sends #FFTGEN01 and
    ''' "Stop" sends #FFTGEN00.
    ''' </summary>
    Private Sub btnGenClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenClk.Click
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If (mHwConfig.CurrentChannel.Connected <> True) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        Try
            Dim byte0(0) As Byte
            byte0(0) = 0
            ' If the caption contains neither word, this single zero byte is what gets sent.
            Dim tmpByteData() As Byte = byte0

            If btnGenClk.Text.Contains("Run") Then
                tmpByteData = Encoding.ASCII.GetBytes("#FFTGEN01" + vbCr)
            ElseIf btnGenClk.Text.Contains("Stop") Then
                tmpByteData = Encoding.ASCII.GetBytes("#FFTGEN00" + vbCr)
            End If
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(tmpByteData) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            Dim reply As String
            tmpByteData = mHwConfig.CurrentChannel.GetByteData
            reply = Encoding.ASCII.GetString(tmpByteData)
            ' Only an OK reply flips the caption. The frequency box and the calibrate and save
            ' buttons are enabled only while the caption reads Stop.
            If (reply.Contains("TGEN>OK")) Then
                If btnGenClk.Text.Contains("Run") Then
                    btnGenClk.Text = "Stop"
                    txtFreq.Enabled = True
                    btnCalRtc.Enabled = True
                    btnSvRtc.Enabled = True
                ElseIf btnGenClk.Text.Contains("Stop") Then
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
        End Try
    End Sub

    ''' <summary>
    ''' Reads the RTC calibration setting from the device and shows it as a signed number.
    ''' </summary>
    Private Sub btnRdCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdCalRtc.Click
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If (mHwConfig.CurrentChannel.Connected <> True) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        Try

            Dim tmpByteData() As Byte
            Dim signByte, magnitude As Byte
            Dim rtcValue As SByte

            tmpByteData = Encoding.ASCII.GetBytes("#FFTREA" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(tmpByteData) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            Dim reply As String
            tmpByteData = mHwConfig.CurrentChannel.GetByteData
            reply = Encoding.ASCII.GetString(tmpByteData)

            signByte = 0 : magnitude = 0 : rtcValue = 0
            ' Parsing assumes the reply begins with TREA>, so characters 5-6 hold the sign and 7-8
            ' the magnitude, both in hex. For example, TREA>0105 gives sign 1 and magnitude 5,
            ' shown as -5. A reply too short for the substrings throws, and the Catch reports it.
            If (reply.Contains("TREA>0")) Then
                signByte = Convert.ToByte(reply.Substring(5, 2), 16)
                magnitude = Convert.ToByte(reply.Substring(7, 2), 16)
                ' Masking keeps the low six bits, so the magnitude ranges from 0 to 63.
                magnitude = magnitude And &H3F

                ' A sign byte other than 0 or 1 leaves rtcValue at 0.
                If signByte = 0 Then
                    rtcValue = magnitude
                ElseIf signByte = 1 Then
                    rtcValue = magnitude * -1
                End If
                txtCalRtc.Text = rtcValue.ToString
            Else
                Throw New Exception("Send command fail")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try

    End Sub

    ''' <summary>
    ''' Turns the frequency typed in txtFreq into a calibration code. It sends the code as #FFTCAL,
    ''' then a direction flag, then the code in hex, and expects TCAL&gt;OK back.
    ''' </summary>
    Private Sub btnCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalRtc.Click
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If (mHwConfig.CurrentChannel.Connected <> True) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        Try
            If Not IsNumeric(txtFreq.Text) Then
                Throw New Exception("Please put number only")
            End If

            Dim errorHex As String = ""
            Dim tmpByteData() As Byte
            Dim rtcError, rtcValue As Single

            rtcValue = CSng(txtFreq.Text)
            ' rtcError is the deviation of the entered value from 512 in parts per million,
            ' positive when the value is below 512. For example, 511.99 gives (0.01 / 512) *
            ' 1000000 ≈ 19.53.
            rtcError = (512.0F - rtcValue) / 512.0F
            rtcError = rtcError * 1000000.0F


            Dim byte4(0) As Byte : byte4(0) = 0
            Dim cmdData() As Byte = byte4
            Dim errorBytes() As Byte
            Dim errorCode As Byte = 0

            ' Positive and negative errors use different divisors and flags 00 and 01. For
            ' example, 19.53 / 4.069 ≈ 4.8, which the Byte stores as 5. For 512.01 the error is
            ' about -19.53, and -19.53 / 2.035 * -1 ≈ 9.6, stored as 10. A code above 63 is
            ' refused, and a quotient too large for a Byte throws on conversion and ends in the
            ' Catch.
            If rtcError >= 0 Then
                errorCode = rtcError / 4.069 : If errorCode > &H3F Then Throw New Exception("Error is over range")
                errorBytes = BitConverter.GetBytes(CType(errorCode, Int16))
                ' errorCode is at most 63, so it fits in the first byte of the Int16. On
                ' little-endian Windows that byte is the low byte.
                Array.ConstrainedCopy(errorBytes, 0, cmdData, 0, 1)
                ' ConvByteToAscii turns the one-byte cmdData into the text appended after the
                ' flag.
                errorHex = ConvByteToAscii(cmdData)
                cmdData = Encoding.ASCII.GetBytes("#FFTCAL00" + errorHex + vbCr)
            Else
                errorCode = rtcError / 2.035 * -1 : If errorCode > &H3F Then Throw New Exception("Error is over range")
                errorBytes = BitConverter.GetBytes(CType(errorCode, Int16))
                Array.ConstrainedCopy(errorBytes, 0, cmdData, 0, 1)
                errorHex = ConvByteToAscii(cmdData)
                cmdData = Encoding.ASCII.GetBytes("#FFTCAL01" + errorHex + vbCr)
            End If

            ' send calibration
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(cmdData) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            tmpByteData = mHwConfig.CurrentChannel.GetByteData
            Dim reply As String = Encoding.ASCII.GetString(tmpByteData)
            If Not (reply.Contains("TCAL>OK")) Then
                Throw New Exception("Send command fail")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the device to save its registers to flash with #FFSVCR. A send failure shows the
    ''' channel's error message, and a reply without SVCR&gt;OK ends with no message at all.
    ''' </summary>
    Private Sub btnSvRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvRtc.Click
        If (MessageBox.Show("Do you want to save register into flash?", "Utility", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
            Return
        End If
        Dim tmpByteData() As Byte = Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(tmpByteData) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        Dim reply As String
        tmpByteData = mHwConfig.CurrentChannel.GetByteData

        reply = Encoding.ASCII.GetString(tmpByteData)
        If reply.Contains("SVCR>OK") Then
            MessageBox.Show("Save Config OK", "Utility")
        End If
    End Sub

    ''' <summary>
    ''' Replaces the picture box image with bmp, disposing the previous image unless it is bmp
    ''' itself, then paints the empty weekly grid. Row 0 holds the day headers Sun to Sat in columns
    ''' 1 to 7, and column 0 holds the hour labels 00:00 to 23:00 in rows 1 to 24.
    ''' </summary>
    Private Sub drawTableRec(ByRef bmp As Bitmap)
        Dim braList() As Brush = New Brush() {Brushes.Red, Brushes.Yellow, Brushes.Pink, _
                                              Brushes.Green, Brushes.Orange, Brushes.LightBlue, _
                                              Brushes.Violet}
        Dim strWDay() As String = New String() {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}

        Dim oldImage As Image = picBoxRec.Image
        picBoxRec.Image = bmp
        If oldImage IsNot Nothing AndAlso oldImage IsNot bmp Then oldImage.Dispose()
        Using drawTable = Graphics.FromImage(picBoxRec.Image)
            ' Paint all picBox with white
            Dim rec As New Rectangle(0, 0, 321, 301)
            ' The white background uses a fixed 321 by 301 rectangle, not the bitmap size.
            drawTable.FillRectangle(Brushes.White, rec)
            Dim fontW7 As New Font("Microsoft Sans Sarif", 8, FontStyle.Regular)
            For j = 0 To 24
                For i = 0 To 7
                    Dim myRec As New Rectangle(i * XWIDTH + 1, j * YHEIGH + 1, 39, 11)
                    ' In the header row each day cell takes its colour from braList(i - 1), and
                    ' the Friday label (i = 6) is drawn 3 pixels further right.
                    If j = 0 Then
                        drawTable.DrawRectangle(Pens.Black, i * XWIDTH, j * YHEIGH, XWIDTH, YHEIGH)
                        If i > 0 Then
                            drawTable.FillRectangle(braList(i - 1), myRec)
                            If i = 6 Then
                                drawTable.DrawString(strWDay(i - 1), fontW7, Brushes.Black, (i * XWIDTH + 7) + 3, 0)
                            Else
                                drawTable.DrawString(strWDay(i - 1), fontW7, Brushes.Black, (i * XWIDTH + 7), 0)
                            End If
                        End If
                    End If

                    If i = 0 Then
                        drawTable.DrawRectangle(Pens.Black, i * XWIDTH, j * YHEIGH, XWIDTH, YHEIGH)
                        If j > 0 Then
                            ' Rows 13 to 24 are hours 12:00 to 23:00 and get a LightCoral label;
                            ' rows 1 to 12 are 00:00 to 11:00 and get SpringGreen.
                            If j > 12 Then
                                drawTable.FillRectangle(Brushes.LightCoral, myRec)
                            Else
                                drawTable.FillRectangle(Brushes.SpringGreen, myRec)
                            End If
                            drawTable.DrawString((j - 1).ToString("00") + ":00", fontW7, Brushes.Black, 3, j * YHEIGH + 0)

                        End If
                    End If
                    ' Body cells get a black right edge and a khaki line under each hour; the last
                    ' row gets a black bottom line as well.
                    If i > 0 AndAlso j > 0 Then
                        drawTable.DrawLine(Pens.Black, (i + 1) * XWIDTH, j * YHEIGH, (i + 1) * XWIDTH, (j + 1) * YHEIGH)
                        drawTable.DrawLine(Pens.Khaki, i * XWIDTH, (j + 1) * YHEIGH, (i + 1) * XWIDTH, (j + 1) * YHEIGH)
                        If j = 24 Then
                            drawTable.DrawLine(Pens.Black, i * XWIDTH, (j + 1) * YHEIGH, (i + 1) * XWIDTH, (j + 1) * YHEIGH)
                        End If
                    End If
                Next
            Next
            fontW7.Dispose()
        End Using

        ' Invalidate makes the picture box repaint with the new image.
        picBoxRec.Invalidate()
    End Sub

    ''' <summary>
    ''' Paints each recording interval onto bmp as a coloured bar in every weekday column whose
    ''' check box is on. Height is one row per hour plus one pixel per five minutes. It needs
    ''' drawTableRec to have drawn the grid first. recStartTime and recStopTime must hold at least
    ''' numTotalRec entries, and numTotalRec must not exceed six, the length of braList.
    ''' </summary>
    Private Sub brushItvRec(ByRef bmp As Bitmap)
        picBoxRec.Image = bmp

        Dim braList() As Brush = New Brush() {Brushes.LightGray, Brushes.Tan, Brushes.Wheat, _
                                              Brushes.Gold, Brushes.LimeGreen, Brushes.DodgerBlue}

        Dim crossedMidnight As Boolean = False
        Dim stH, stM, etH, etM, stSec, etSec As Integer

        Dim barTop As Integer
        Dim barHeight, nextDayHeight As Integer

        ' Nothing is drawn while the interval arrays are unset.
        If IsNothing(recStartTime) = True Then Return

        Dim prevStopSecs As Integer
        For itv As Integer = 0 To CInt(numTotalRec.Value - 1)
            stH = recStartTime(itv).Value.Hour
            stM = recStartTime(itv).Value.Minute
            etH = recStopTime(itv).Value.Hour
            etM = recStopTime(itv).Value.Minute

            stSec = stH * 3600 + stM * 60
            etSec = etH * 3600 + etM * 60


            ' Once an earlier interval has crossed midnight, every later interval is drawn one day
            ' later. A crossing is detected here when the previous stop time is later in the day
            ' than this start. It is also detected at the end of the loop, after an interval whose
            ' start is later than its stop.
            If crossedMidnight = False AndAlso itv > 0 Then
                prevStopSecs = recStopTime(itv - 1).Value.Hour * 3600 + recStopTime(itv - 1).Value.Minute * 60
                If prevStopSecs > stSec Then
                    crossedMidnight = True
                End If
            End If

            ' Minutes become pixel offsets, and assigning the division to an Integer rounds to
            ' nearest. For example, 37 minutes gives 7 and 12 minutes gives 2.
            stM = stM / 5 : etM = etM / 5

            ' Row stH + 1 is the row labelled stH, because row 0 holds the day headers.
            barTop = (stH + 1) * YHEIGH + stM + 1
            barHeight = 0 : nextDayHeight = 0
            ' A partial start hour adds the rest of its row, and whole rows are then counted from
            ' the next hour. For example, 08:30 to 10:15 gives stM 6 and etM 3, so the height is
            ' (YHEIGH - 6) + (10 - 9) * YHEIGH + 3, which is 2 * YHEIGH - 3.
            If stM > 0 Then barHeight = barHeight + (YHEIGH - stM) : stH = stH + 1
            ' Equal start and stop times mean a full day only for the first interval: a bar to the
            ' end of the day plus the rest in the next column. Later intervals with equal times
            ' get only the partial start-hour height.
            If stSec = etSec Then
                If itv = 0 Then
                    barHeight = barHeight + (24 - stH) * YHEIGH
                    nextDayHeight = nextDayHeight + (etH * YHEIGH + etM)
                End If
            ElseIf stSec < etSec Then
                barHeight = barHeight + (etH - stH) * YHEIGH
                barHeight = barHeight + etM
            Else
                barHeight = barHeight + (24 - stH) * YHEIGH
                nextDayHeight = nextDayHeight + etH * YHEIGH + etM
            End If

            Using paintBrush = Graphics.FromImage(picBoxRec.Image)
                Dim wno As Integer
                For wno = 1 To 7
                    ' chkRecWeeks(0) is Sunday, which matches grid column 1.
                    If chkRecWeeks(wno - 1).Checked Then
                        If crossedMidnight Then
                            ' Saturday's shifted bar has no column to its right, so it is drawn at
                            ' the fixed x range 41 to 80 instead of at (wno + 1) * XWIDTH.
                            If wno = 7 Then
                                paintBrush.FillRectangle(braList(itv), New Rectangle(41, barTop, 39, barHeight))
                                ' Black lines mark the top and bottom of a bar only when it has
                                ' height.
                                If barHeight > 0 Then
                                    paintBrush.DrawLine(Pens.Black, XWIDTH, barTop - 1, 80, barTop - 1)
                                    paintBrush.DrawLine(Pens.Black, XWIDTH, barTop + barHeight - 1, 80, barTop + barHeight - 1)
                                End If
                            Else
                                paintBrush.FillRectangle(braList(itv), New Rectangle((wno + 1) * XWIDTH + 1, barTop, 39, barHeight))
                                If barHeight > 0 Then
                                    paintBrush.DrawLine(Pens.Black, (wno + 1) * XWIDTH, barTop - 1, (wno + 2) * XWIDTH, barTop - 1)
                                    paintBrush.DrawLine(Pens.Black, (wno + 1) * XWIDTH, barTop + barHeight - 1, (wno + 2) * XWIDTH, barTop + barHeight - 1)
                                End If
                            End If
                        Else
                            paintBrush.FillRectangle(braList(itv), New Rectangle((wno * XWIDTH) + 1, barTop, 39, barHeight))
                            If barHeight > 0 Then
                                paintBrush.DrawLine(Pens.Black, wno * XWIDTH, barTop - 1, (wno + 1) * XWIDTH, barTop - 1)
                                paintBrush.DrawLine(Pens.Black, wno * XWIDTH, barTop + barHeight - 1, (wno + 1) * XWIDTH, barTop + barHeight - 1)
                            End If
                            ' The after-midnight part goes in the next column starting at y 13,
                            ' and Saturday's part again uses the fixed x range. When
                            ' crossedMidnight is already set, nextDayHeight is not drawn.
                            If nextDayHeight > 0 Then
                                If wno = 7 Then
                                    paintBrush.FillRectangle(braList(itv), New Rectangle(41, 13, 39, nextDayHeight))
                                    If nextDayHeight > 0 Then
                                        paintBrush.DrawLine(Pens.Black, XWIDTH, YHEIGH, 80, YHEIGH)
                                        paintBrush.DrawLine(Pens.Black, XWIDTH, YHEIGH + nextDayHeight, 80, YHEIGH + nextDayHeight)
                                    End If
                                Else
                                    paintBrush.FillRectangle(braList(itv), New Rectangle((wno + 1) * XWIDTH + 1, 13, 39, nextDayHeight))
                                    If nextDayHeight > 0 Then
                                        paintBrush.DrawLine(Pens.Black, (wno + 1) * XWIDTH, YHEIGH, (wno + 2) * XWIDTH, YHEIGH)
                                        paintBrush.DrawLine(Pens.Black, (wno + 1) * XWIDTH, YHEIGH + nextDayHeight, (wno + 2) * XWIDTH, YHEIGH + nextDayHeight)
                                    End If
                                End If
                            End If
                        End If


                    End If
                Next
            End Using
            picBoxRec.Invalidate()
            ' This flag is set after drawing, so the crossing interval itself stays on its own day
            ' and only the intervals after it shift.
            If stSec > etSec Then
                crossedMidnight = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart on a fresh bitmap sized to the picture box; the time and weekday
    ''' handlers below do the same on their events.
    ''' </summary>
    Private Sub tmRecStart1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart1.Validated
        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub


    Private Sub tmRecStop1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop1.ValueChanged
        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecSun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecSun.CheckedChanged
        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecMon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecMon.CheckedChanged
        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecTue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecTue.CheckedChanged
        ' draw table record
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
End Class
