' These event handlers send carriage-return-terminated ASCII commands that begin with "#FF" over
' mHwConfig.CurrentChannel to a logger and its modem, then check the reply text for tokens such as
' "CBAR>OK" or "MCTL>OK". Each exchange follows the same order. ReceiveTimeout is set, then
' SendMessage is called, and the reply is taken from GetByteData and decoded as ASCII. The signal
' read turns the modem on, waits for it to report ready, reads signal and registration, then turns
' it off; on any error its Catch also turns the modem off. The Validated handlers keep the
' multi-interval record and upload start/stop pickers in order within one day, measured from the
' first start, and redraw the record chart.
Imports System.IO
Imports System.IO.Ports
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Local Variables"
#End Region

#Region "Methods"

#End Region

#Region "Form Event Handling"
    ''' <summary>
    ''' Sends the calibration command and reports success only when the reply contains "CBAR&gt;OK".
    ''' Any other reply ends silently.
    ''' </summary>
    Private Sub btnCalPresur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalPresur.Click
        '-- #FF(SP‑1)(SG)CBAR
        Dim cmdCBAR() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFCBAR03" & vbCr)
        ' One second is allowed for the reply, unlike the 20 s used while waiting on slow modem
        ' messages elsewhere.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        ' On a failed send, the channel's own ErrMessage is shown and nothing is read back.
        If Not mHwConfig.CurrentChannel.SendMessage(cmdCBAR) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If
        Dim byteTmp() As Byte
        Dim recString As String
        ' The reply is read with GetByteData straight after SendMessage returns True. There is no
        ' separate ReadMessage call here.
        byteTmp = mHwConfig.CurrentChannel.GetByteData()
        recString = Encoding.ASCII.GetString(byteTmp)
        ' Contains is used rather than an exact match, so extra characters around the token in the
        ' reply still count as success.
        If recString.Contains("CBAR>OK") Then
            MsgBox("Write zero-span comepletely")
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole modem sequence: MCTL01 (on), wait for MODEM READY, RSGL (signal), CREG
    ''' (registration), MCTL00 (off). The signal goes to txtSignal and the network state to
    ''' txtRegist. Any failure throws, so control reaches one Catch that shows the message.
    ''' </summary>
    Private Sub btnRdSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdSignal.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        ' Tracks whether the modem may be on. Catch uses it to decide whether to send MCTL00.
        Dim bModemOn As Boolean = False
        Try
            '-- #FF(SG)MCTL
            progressBar.Value = 0
            ' Progress trace: Value goes 0, 8 after this step, then 16 after the send and 24 on
            ' MCTL>OK. Each modem line then adds 2. PerformStep stops at Maximum, so extra lines
            ' cannot push the bar past the end.
            progressBar.Step = 8
            progressBar.Visible = True
            ' The button stays disabled until Finally runs. A second click cannot start an
            ' overlapping sequence on the same channel.
            btnRdSignal.Enabled = False
            progressBar.PerformStep()

            Dim cmdBytes() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFMCTL01" & vbCr)
            ' Set before sending, so Catch still sends MCTL00 even when this very send fails or
            ' its reply is garbage.
            bModemOn = True
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            ' A failed send throws with the channel's ErrMessage, which Catch then shows after the
            ' modem-off attempt.
            If Not mHwConfig.CurrentChannel.SendMessage(cmdBytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep() '-- 1

            Dim byteTmp() As Byte
            Dim recString As String

            ' If this reply lacks "MCTL>OK", the whole ready-wait below is skipped. The sequence
            ' goes straight on to the RSGL read without an error.
            byteTmp = mHwConfig.CurrentChannel.GetByteData()
            recString = Encoding.ASCII.GetString(byteTmp)
            ' Step becomes 2 here and 4 on MODEM READY, and it stays 4 for every later PerformStep
            ' in this method.
            If recString.Contains("MCTL>OK") Then
                progressBar.PerformStep() '-- 2
                progressBar.Step = 2
                ' Step 0 never advances ii, so this loop runs until MODEM READY or one of the
                ' error strings arrives. A failed or timed-out ReadMessage throws and leaves it.
                For ii As Integer = 0 To 1 Step 0
                    ' Each wait for an unsolicited modem line allows 20 s. This is reset on every
                    ' pass because the loop body never changes it.
                    mHwConfig.CurrentChannel.ReceiveTimeout = 20000
                    If mHwConfig.CurrentChannel.ReadMessage() Then
                        byteTmp = mHwConfig.CurrentChannel.GetByteData()
                        recString = Encoding.ASCII.GetString(byteTmp)
                        progressBar.PerformStep()
                        ' Only the listed strings end the loop. Any other line just advances the
                        ' bar and the loop reads again.
                        If recString.Contains("MODEM READY") Then
                            progressBar.Step = 4
                            progressBar.PerformStep()
                            Exit For '-- 6   
                        ElseIf recString.Contains("UNABLE TO TURN ON MODEM") Then
                            Throw New Exception("Unable to turn on modem")
                        ElseIf recString.Contains("UNABLE TO DETECT BAUDRATE") Then
                            Throw New Exception("Unable to detect baud rate")
                        ElseIf recString.Contains("DISABLE ECHO FAIL") Then
                            Throw New Exception("Unable to communicate modem")
                        ElseIf recString.Contains("DISABLE ECHO TIME-OUT") Then
                            Throw New Exception("Unable to communicate modem")
                        End If
                    Else
                        Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                    End If
                Next
            End If
            ' This step runs whether or not the ready-wait ran.
            progressBar.PerformStep() '---7 
            '-- #FF(SG)RSGL
            cmdBytes = System.Text.Encoding.ASCII.GetBytes("#FFRSGL" & vbCr)
            ' The RSGL reply is read the same way as the others: one second, then GetByteData.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If Not mHwConfig.CurrentChannel.SendMessage(cmdBytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep() '-- 8

            ' An empty or short reply is not caught here. It surfaces as an exception from
            ' Substring below, which Catch handles.
            byteTmp = mHwConfig.CurrentChannel.GetByteData()
            recString = Encoding.ASCII.GetString(byteTmp)
            ' An explicit "RSGL>ERROR" is turned into a readable message. Any other reply is
            ' parsed as a value.
            If recString.Contains("RSGL>ERROR") Then
                Throw New Exception("Unable to read signal")
            End If
            progressBar.PerformStep() '-- 9

            Dim returnSgl() As Byte
            Dim strSgl As String
            ' Takes the eight characters starting at index 5 and hands them to
            ' ConvValueAsciiToByte with length 8. Substring throws if the reply has fewer than 13
            ' characters.
            returnSgl = ConvValueAsciiToByte(recString.Substring(5, 8), 8)

            ' ToSingle reads the first four bytes of the converted array, in the machine's byte
            ' order. It throws if fewer than four bytes came back.
            Dim floatValue As Single = System.BitConverter.ToSingle(returnSgl, 0)

            ' "F2" always shows two decimals, so a value of 12.5 is displayed as "12.50".
            strSgl = floatValue.ToString("F2")
            txtSignal.Text = strSgl
            progressBar.PerformStep() '------ 10
            '---- #FF(SG)CREG
            cmdBytes = System.Text.Encoding.ASCII.GetBytes("#FFCREG" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(cmdBytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep() '-- 11

            byteTmp = mHwConfig.CurrentChannel.GetByteData()
            recString = Encoding.ASCII.GetString(byteTmp)

            ' Only these three tokens change txtRegist. Any other reply leaves the text from an
            ' earlier read in place.
            If recString.Contains("CREG>HOME") Then
                txtRegist.Text = "HOME NETWORK"
            ElseIf recString.Contains("CREG>ROAMING") Then
                txtRegist.Text = "ROAMING"
            ElseIf recString.Contains("CREG>ERROR") Then
                txtRegist.Text = "UNREGISTED"
            End If
            progressBar.PerformStep() '--- 15

            ' Any exception above jumps to Catch, which sends MCTL00 instead.
            cmdBytes = System.Text.Encoding.ASCII.GetBytes("#FFMCTL00" & vbCr)
            ' Cleared before the off command. If this send throws, Catch does not send MCTL00 a
            ' second time.
            bModemOn = False
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(cmdBytes) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            byteTmp = mHwConfig.CurrentChannel.GetByteData()
            recString = Encoding.ASCII.GetString(byteTmp)
            If recString.Contains("MCTL>OK") Then
                ' Jumps straight to Maximum rather than stepping, so the bar ends full however
                ' many modem lines were counted.
                progressBar.Value = progressBar.Maximum '-- 16
                MsgBox("Read modem completely")
            End If
        Catch ex As Exception
            ' Modem-off here is best effort. Its result is ignored so that the original error
            ' message is the one shown.
            If bModemOn Then
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                mHwConfig.CurrentChannel.SendMessage(System.Text.Encoding.ASCII.GetBytes("#FFMCTL00" & vbCr))
            End If
            MsgBox(ex.Message)
        Finally
            ' Finally runs on success and on every exception, so the bar is hidden and the button
            ' restored in all cases after Try is entered.
            progressBar.Visible = False
            btnRdSignal.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends SVCR and shows a message only when the reply contains
    ''' "SVCR&gt;OK". Other replies end silently.
    ''' </summary>
    Private Sub btnSvFlsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvFlsh.Click
        ' The answer is only Yes or No.
        If MsgBox("Do you want to save register into flash?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        '-- #FF(SG)SVCR
        Dim cmdSVCR() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
        ' Same one-second reply window as the other single-reply commands.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(cmdSVCR) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If
        Dim byteTmp() As Byte
        Dim recString As String

        byteTmp = mHwConfig.CurrentChannel.GetByteData()
        recString = Encoding.ASCII.GetString(byteTmp)

        ' A reply without the token gives no feedback, so the user cannot tell a refusal from a
        ' timeout here.
        If recString.Contains("SVCR>OK") Then
            MsgBox("Save Config OK")
        End If
    End Sub

    ''' <summary>
    ''' Starts modem setup with SAPN and streams every following line to ShowMessage until a line
    ''' containing "END OF" or a read failure. It then offers to save txtCmdResp to a text file.
    ''' </summary>
    Private Sub btnSetupModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The output box and all four status pictures are cleared before the port checks. A
        ' disconnected port still leaves them blank.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If

        ' No leaves before anything is sent to the logger.
        If MsgBox("Do you want to set up modem?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        '-- #FF(SG)SAPN
        Dim cmdSAPN() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSAPN" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        ' A failed send exits before the controls are disabled, so nothing needs to be restored.
        If Not mHwConfig.CurrentChannel.SendMessage(cmdSAPN) Then
            MsgBox(mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If
        Dim byteTmp() As Byte
        Dim recString As String

        byteTmp = mHwConfig.CurrentChannel.GetByteData()
        recString = Encoding.ASCII.GetString(byteTmp)
        ' Only an OK reply disables btnStartCmd and tlsControl. Both ways out of the loop below
        ' re-enable them.
        If recString.Contains("SAPN>OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf recString.Contains("SAPN>BUSY") Then
            MsgBox("Modem is busy, please start later")

            Exit Sub
        Else
            MsgBox("Modem is error")
            Exit Sub
        End If

        ' Becomes True once any received line contains "SET UP MODEM COMPLETELY". Later lines do
        ' not reset it.
        Dim isProcComplete As Boolean = False
        ' Step 0 never advances i. The loop ends only through one of the two Exit For branches
        ' below, and no line inside throws on purpose.
        For i As Integer = 0 To 1 Step 0
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage Then
                byteTmp = mHwConfig.CurrentChannel.GetByteData()
                recString = Encoding.ASCII.GetString(byteTmp)
                ' This check runs before ShowMessage, so the completion line is both recorded and
                ' displayed.
                If recString.Contains("SET UP MODEM COMPLETELY") Then
                    isProcComplete = True
                End If
                ShowMessage(recString)
            Else
                ' A read failure or timeout after 20 s ends the loop. The prompt below still
                ' appears, reporting failure unless completion was already seen.
                MsgBox(mHwConfig.CurrentChannel.ErrMessage)
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
            ' Checked after ShowMessage, so the final "END OF" line is displayed too. The loop can
            ' end with isProcComplete still False.
            If recString.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
        Next

        ' The message prefix reflects isProcComplete only. Either way the user may save the
        ' collected text.
        Dim message As String = ""
        If isProcComplete Then
            message = "Set up modem completely. "
        Else
            message = "Set up modem fail. "
        End If
        If MsgBox(message & "Do you want to save it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Only .txt files are offered in the save dialog. Cancelling it skips writing and
                ' the success message.
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim objWriter As IO.StreamWriter
                    ' Passing False overwrites an existing file instead of appending to it.
                    objWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    ' The inner Finally closes the writer even if Write throws. The outer Catch
                    ' then reports the error and the cursor is restored.
                    Try
                        objWriter.Write(txtCmdResp.Text)
                    Finally
                        objWriter.Close()
                    End Try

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
    ''' Checks that start 2 is not earlier than stop 1. Each time is in seconds after start 1 and
    ''' wraps past midnight. If start 2 is too early, it is reset to stop 1 and the chart is
    ''' redrawn. This runs only in Multi-Interval mode with at least two intervals.
    ''' </summary>
    Private Sub tmRecStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart2.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 2 Then
            Dim iStart1 As Integer = 0
            Dim iStop1 As Integer = 0
            Dim iStart2 As Integer = 0

            ' Hour*3600 + Minute*60 gives seconds since midnight, ignoring seconds and date. For
            ' example, 08:00 becomes 28800.
            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStop1 = tmRecStop1.Value.Hour * 3600 + tmRecStop1.Value.Minute * 60

            ' A time not after start 1 is treated as next day. With start 1 at 08:00 and stop 1 at
            ' 02:00, this gives 86400 - 28800 + 7200 = 64800 (18 h). A time equal to start 1
            ' becomes a full 86400.
            If iStop1 > iStart1 Then
                iStop1 = iStop1 - iStart1
            Else
                iStop1 = 24 * 3600 - iStart1 + iStop1
            End If

            ' Start 2 is shifted the same way. With start 1 at 08:00, a start 2 of 01:00 becomes
            ' 86400 - 28800 + 3600 = 61200.
            iStart2 = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
            If iStart2 > iStart1 Then
                iStart2 = iStart2 - iStart1
            Else
                iStart2 = 24 * 3600 - iStart1 + iStart2
            End If
            ' With the numbers above, 61200 < 64800, so start 2 is rejected. Equal values pass,
            ' which lets an interval begin exactly when the previous one ends.
            If iStart2 < iStop1 Then
                MsgBox("Please arrange time respectively on one day")
                ' The date comes from today and seconds are zeroed, since only hour and minute are
                ' ever compared.
                tmRecStart2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
            End If

            ' The chart is redrawn on a new bitmap sized to picBoxRec, whether or not a reset
            ' happened. drawTableRec runs before brushItvRec.
            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If

    End Sub

    ''' <summary>
    ''' Same check as for start 2, one slot further: start 3 must not precede stop 2. It needs at
    ''' least three intervals.
    ''' </summary>
    Private Sub tmRecStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart3.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 3 Then
            Dim iStart1 As Integer = 0
            Dim iStop2 As Integer = 0
            Dim iStart3 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStop2 = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60

            If iStop2 > iStart1 Then
                iStop2 = iStop2 - iStart1
            Else
                iStop2 = 24 * 3600 - iStart1 + iStop2
            End If

            iStart3 = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
            If iStart3 > iStart1 Then
                iStart3 = iStart3 - iStart1
            Else
                iStart3 = 24 * 3600 - iStart1 + iStart3
            End If
            If iStart3 < iStop2 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStart3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    ''' <summary>
    ''' Start 4 must not precede stop 3. The start 5 and start 6 handlers below repeat this one slot
    ''' at a time.
    ''' </summary>
    Private Sub tmRecStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart4.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 4 Then
            Dim iStart1 As Integer = 0
            Dim iStop3 As Integer = 0
            Dim iStart4 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStop3 = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60

            If iStop3 > iStart1 Then
                iStop3 = iStop3 - iStart1
            Else
                iStop3 = 24 * 3600 - iStart1 + iStop3
            End If

            iStart4 = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
            If iStart4 > iStart1 Then
                iStart4 = iStart4 - iStart1
            Else
                iStart4 = 24 * 3600 - iStart1 + iStart4
            End If
            If iStart4 < iStop3 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStart4.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart5.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 5 Then
            Dim iStart1 As Integer = 0
            Dim iStop4 As Integer = 0
            Dim iStart5 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStop4 = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60

            If iStop4 > iStart1 Then
                iStop4 = iStop4 - iStart1
            Else
                iStop4 = 24 * 3600 - iStart1 + iStop4
            End If

            iStart5 = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
            If iStart5 > iStart1 Then
                iStart5 = iStart5 - iStart1
            Else
                iStart5 = 24 * 3600 - iStart1 + iStart5
            End If
            If iStart5 < iStop4 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStart5.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart6.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 6 Then
            Dim iStart1 As Integer = 0
            Dim iStop5 As Integer = 0
            Dim iStart6 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStop5 = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60

            If iStop5 > iStart1 Then
                iStop5 = iStop5 - iStart1
            Else
                iStop5 = 24 * 3600 - iStart1 + iStop5
            End If

            iStart6 = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
            If iStart6 > iStart1 Then
                iStart6 = iStart6 - iStart1
            Else
                iStart6 = 24 * 3600 - iStart1 + iStart6
            End If
            If iStart6 < iStop5 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStart6.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    ''' <summary>
    ''' Checks that stop 2 is not earlier than start 2, both measured from start 1 with the same
    ''' midnight wrap. A stop before its start is reset to that start. The stop 3 to stop 6 handlers
    ''' below repeat this for their own slot.
    ''' </summary>
    Private Sub tmRecStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop2.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 2 Then
            Dim iStart1 As Integer = 0
            Dim iStart2 As Integer = 0
            Dim iStop2 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStart2 = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60

            If iStart2 > iStart1 Then
                iStart2 = iStart2 - iStart1
            Else
                iStart2 = 24 * 3600 - iStart1 + iStart2
            End If

            iStop2 = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60

            If iStop2 > iStart1 Then
                iStop2 = iStop2 - iStart1
            Else
                iStop2 = 24 * 3600 - iStart1 + iStop2
            End If

            ' A stop equal to its start passes, which leaves a zero-length interval. A stop that
            ' wraps past start 1 counts as late in the day, not early.
            If iStop2 < iStart2 Then
                MsgBox("Please arrange time respectively on one day")
                ' The reset copies the hour and minute of the matching start, so the interval
                ' collapses to zero length.
                tmRecStop2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStop3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop3.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 3 Then
            Dim iStart1 As Integer = 0
            Dim iStart3 As Integer = 0
            Dim iStop3 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStart3 = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60

            If iStart3 > iStart1 Then
                iStart3 = iStart3 - iStart1
            Else
                iStart3 = 24 * 3600 - iStart1 + iStart3
            End If

            iStop3 = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60

            If iStop3 > iStart1 Then
                iStop3 = iStop3 - iStart1
            Else
                iStop3 = 24 * 3600 - iStart1 + iStop3
            End If

            If iStop3 < iStart3 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStop3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStop4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop4.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 4 Then
            Dim iStart1 As Integer = 0
            Dim iStart4 As Integer = 0
            Dim iStop4 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStart4 = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60

            If iStart4 > iStart1 Then
                iStart4 = iStart4 - iStart1
            Else
                iStart4 = 24 * 3600 - iStart1 + iStart4
            End If

            iStop4 = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60

            If iStop4 > iStart1 Then
                iStop4 = iStop4 - iStart1
            Else
                iStop4 = 24 * 3600 - iStart1 + iStop4
            End If

            If iStop4 < iStart4 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStop4.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStop5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop5.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 5 Then
            Dim iStart1 As Integer = 0
            Dim iStart5 As Integer = 0
            Dim iStop5 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStart5 = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60

            If iStart5 > iStart1 Then
                iStart5 = iStart5 - iStart1
            Else
                iStart5 = 24 * 3600 - iStart1 + iStart5
            End If

            iStop5 = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60

            If iStop5 > iStart1 Then
                iStop5 = iStop5 - iStart1
            Else
                iStop5 = 24 * 3600 - iStart1 + iStop5
            End If

            If iStop5 < iStart5 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStop5.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    Private Sub tmRecStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop6.Validated
        If RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 6 Then
            Dim iStart1 As Integer = 0
            Dim iStart6 As Integer = 0
            Dim iStop6 As Integer = 0

            iStart1 = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            iStart6 = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60

            If iStart6 > iStart1 Then
                iStart6 = iStart6 - iStart1
            Else
                iStart6 = 24 * 3600 - iStart1 + iStart6
            End If

            iStop6 = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60

            If iStop6 > iStart1 Then
                iStop6 = iStop6 - iStart1
            Else
                iStop6 = 24 * 3600 - iStart1 + iStop6
            End If

            If iStop6 < iStart6 Then
                MsgBox("Please arrange time respectively on one day")
                tmRecStop6.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
            End If

            Dim imgBox As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(imgBox)
            brushItvRec(imgBox)
        End If
    End Sub

    ''' <summary>
    ''' Same ordering rule as for the record pickers, applied to upload start 2 against upload stop
    ''' 1. The upload handlers do not redraw any chart.
    ''' </summary>
    Private Sub tmUplStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart2.Validated
        If UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 2 Then
            Dim iStart1 As Integer = 0
            Dim iStop1 As Integer = 0
            Dim iStart2 As Integer = 0

            iStart1 = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            iStop1 = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60

            If iStop1 > iStart1 Then
                iStop1 = iStop1 - iStart1
            Else
                iStop1 = 24 * 3600 - iStart1 + iStop1
            End If

            iStart2 = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
            If iStart2 > iStart1 Then
                iStart2 = iStart2 - iStart1
            Else
                iStart2 = 24 * 3600 - iStart1 + iStart2
            End If
            If iStart2 < iStop1 Then
                MsgBox("Please arrange time respectively on one day")
                tmUplStart2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Upload start 3 must not precede upload stop 2. It runs only in Multi-Interval upload mode
    ''' with at least three intervals.
    ''' </summary>
    Private Sub tmUplStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart3.Validated
        If UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 3 Then
            Dim iStart1 As Integer = 0
            Dim iStop2 As Integer = 0
            Dim iStart3 As Integer = 0

            iStart1 = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            iStop2 = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60

            If iStop2 > iStart1 Then
                iStop2 = iStop2 - iStart1
            Else
                iStop2 = 24 * 3600 - iStart1 + iStop2
            End If

            iStart3 = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
            If iStart3 > iStart1 Then
                iStart3 = iStart3 - iStart1
            Else
                iStart3 = 24 * 3600 - iStart1 + iStart3
            End If
            If iStart3 < iStop2 Then
                MsgBox("Please arrange time respectively on one day")
                tmUplStart3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            End If

        End If
    End Sub

#End Region

End Class
