' Validates a multi-interval upload schedule, writes the form's configuration to a connected
' module, and runs modem commands while showing their progress. tsBtnWrite_Click checks the
' channel, runs chkRecordInterval and then chkUploadInterval, and may clear stored records. It
' then pushes four register groups through mHwConfig.DoRegProg and finishes with a save command.
' btnStartCmd_Click sends one command, then reads status lines in a loop, updating four status
' pictures and appending each line through ShowMessage until a stop condition. Both handlers share
' mHwConfig.CurrentChannel and set its ReceiveTimeout before each exchange, since the two handlers
' use different values.
Option Strict Off
Option Explicit On

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks that upload intervals follow each other within one day. Every picker time is turned
    ''' into a forward offset from Start1, wrapping past midnight. Each start must not come before
    ''' the previous stop, and each stop must not come before its own start. On a violation the
    ''' offending picker is snapped to the boundary it crossed, CalendarTab is shown, the picker
    ''' gets focus, and False is returned. Example: Start1 08:00 is 28800; Stop1 07:00 is 25200,
    ''' which wraps to 82800. Start2 09:00 gives offset 3600 &lt; 82800, so it is rejected.
    ''' </summary>
    Private Function chkUploadInterval() As Boolean
        ' Only the Multi-Interval mode is checked; every other mode passes at once.
        If UploadMode.Text <> "Multi-Interval" Then
            Return True
        End If

        ' currSecond is the reference point: Start1 in seconds since midnight. Offsets are taken
        ' from here, so times earlier in the clock day count as the next day.
        Dim currSecond As Integer = 0
        Dim startSec As Integer = 0
        Dim stopSec As Integer = 0

        ' Only hour and minute are used, so the checks work at minute resolution and picker
        ' seconds are ignored.
        currSecond = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
        stopSec = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60

        ' A time equal to Start1 goes to the Else branch and becomes 86400, a full day later, not
        ' zero. Example: Stop1 = Start1 = 06:00 gives 86400.
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        ' With one interval only the first pair exists, and it can never fail because Stop1's
        ' offset is always between 1 and 86400.
        If numTotalUpl.Value < 2 Then Return True

        startSec = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
        If startSec > currSecond Then
            startSec = startSec - currSecond
        Else
            startSec = 86400 - currSecond + startSec
        End If

        ' The comparison is strict, so a start equal to the previous stop is accepted and
        ' back-to-back intervals are allowed.
        If startSec < stopSec Then
            ' The snap uses today's date only to build a valid Date; the picker is read back by
            ' hour and minute alone.
            tmUplStart2.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart2.Focus()
            Return False
        End If

        ' stopSec is reused for this interval's stop, and the next interval's start is compared
        ' against it.
        stopSec = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        ' A stop before its own start, measured from Start1, is snapped to that start's time.
        If stopSec < startSec Then
            tmUplStop2.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop2.Focus()
            Return False
        End If

        ' The same start/stop pattern repeats for intervals 3 to 6, each gated by numTotalUpl, so
        ' at most six intervals are checked.
        If numTotalUpl.Value < 3 Then Return True

        startSec = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
        If startSec > currSecond Then
            startSec = startSec - currSecond
        Else
            startSec = 86400 - currSecond + startSec
        End If

        If startSec < stopSec Then
            tmUplStart3.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart3.Focus()
            Return False
        End If

        stopSec = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        If stopSec < startSec Then
            tmUplStop3.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop3.Focus()
            Return False
        End If

        If numTotalUpl.Value < 4 Then Return True

        startSec = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
        If startSec > currSecond Then
            startSec = startSec - currSecond
        Else
            startSec = 86400 - currSecond + startSec
        End If

        If startSec < stopSec Then
            tmUplStart4.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart4.Focus()
            Return False
        End If

        stopSec = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        If stopSec < startSec Then
            tmUplStop4.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop4.Focus()
            Return False
        End If

        If numTotalUpl.Value < 5 Then Return True

        startSec = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
        If startSec > currSecond Then
            startSec = startSec - currSecond
        Else
            startSec = 86400 - currSecond + startSec
        End If

        If startSec < stopSec Then
            tmUplStart5.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart5.Focus()
            Return False
        End If

        stopSec = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        If stopSec < startSec Then
            tmUplStop5.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop5.Focus()
            Return False
        End If

        If numTotalUpl.Value < 6 Then Return True

        startSec = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
        If startSec > currSecond Then
            startSec = startSec - currSecond
        Else
            startSec = 86400 - currSecond + startSec
        End If

        If startSec < stopSec Then
            tmUplStart6.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart6.Focus()
            Return False
        End If

        stopSec = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60
        If stopSec > currSecond Then
            stopSec = stopSec - currSecond
        Else
            stopSec = 86400 - currSecond + stopSec
        End If

        If stopSec < startSec Then
            tmUplStop6.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop6.Focus()
            Return False
        End If

        ' Reached only when all six intervals pass.
        Return True
    End Function

    ''' <summary>
    ''' Writes the whole configuration. The steps are: connection check, interval checks,
    ''' confirmation, record-count query with optional clear, the four register writes, then a save
    ''' command. After the confirmation, any failure is raised as an exception so that the single
    ''' Catch reports it and Finally hides the progress bar.
    ''' </summary>
    Private Sub tsBtnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnWrite.Click
        ' A missing channel and a disconnected channel both get the same message.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        ' Record intervals are checked first; upload intervals are checked only if those pass.
        If chkRecordInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        ElseIf chkUploadInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        End If

        If MessageBox.Show("Do you want to write register?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        Try
            ' Two-byte placeholder that each exchange below replaces with an encoded command or a
            ' reply.
            Dim pBytTmp As Byte() = New Byte(1) {}
            pBytTmp(0) = 0 : pBytTmp(1) = 0
            Dim pBytSnd As Byte() = pBytTmp
            Dim pBytRcv As Byte() = pBytTmp
            Dim pStrTmp As String = ""
            Dim pByt As Byte() = Nothing
            Dim numRec As UInteger

            ' Commands are ASCII text ending in a carriage return. This first one asks for the
            ' record count before writing.
            pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFRNUM" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(pBytSnd) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility") : Exit Sub
            End If
            pBytRcv = mHwConfig.CurrentChannel.GetByteData()
            pStrTmp = System.Text.ASCIIEncoding.ASCII.GetString(pBytRcv)

            ' The reply carries 16 characters after "RNUM>". ConvValueAsciiToByte turns them into
            ' bytes, and BitConverter reads two UInt32 values at offsets 0 and 4 in the machine's
            ' byte order. The first value is shown in txtNumRec. The second overwrites numRec and
            ' decides whether to offer a clear. Without "RNUM>", numRec keeps its default 0 and no
            ' prompt appears.
            If pStrTmp.Contains("RNUM>") = True Then
                pByt = ConvValueAsciiToByte(pStrTmp.Substring(5, 16), 16)
                numRec = System.BitConverter.ToUInt32(pByt, 0)
                txtNumRec.Text = numRec.ToString
                numRec = System.BitConverter.ToUInt32(pByt, 4)
            Else
            End If

            ' Yes clears before writing, No writes over existing data, and Cancel aborts with
            ' nothing written.
            If numRec > 0 Then
                Dim pRslt As DialogResult = MessageBox.Show("There are some data in module. Do you want to clear them before writing config?", "Utility", MessageBoxButtons.YesNoCancel)
                If pRslt = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                ElseIf pRslt = Windows.Forms.DialogResult.Yes Then
                    ' The clear counts as successful only if the reply contains "BIC2>EMPTY";
                    ' otherwise the write is abandoned.
                    pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFBIC2" & vbCr)
                    mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                    If mHwConfig.CurrentChannel.SendMessage(pBytSnd) = False Then
                        MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility") : Exit Sub
                    End If
                    pBytRcv = mHwConfig.CurrentChannel.GetByteData()
                    pStrTmp = System.Text.ASCIIEncoding.ASCII.GetString(pBytRcv)

                    If pStrTmp.Contains("BIC2>EMPTY") = False Then
                        MessageBox.Show("Clear data error. Please check your connection.", "Utility") : Exit Sub
                    Else
                        ' An integer is assigned to Text; under Option Strict Off it is converted
                        ' implicitly to "0".
                        txtNumRec.Text = 0
                    End If
                Else
                End If
            End If

            ' Progress runs 4, 24, 40, 60, 76 and 92 through the steps below, then jumps to
            ' Maximum once the save is confirmed.
            progressBar.Visible = True : progressBar.Value = 0

            ' The channel is rechecked after the query and clear exchanges. A failure here is
            ' thrown, so Catch shows it and Finally hides the bar.
            If mHwConfig.CurrentChannel Is Nothing Then
                Throw New System.Exception("USB Port is disconnected")
            ElseIf mHwConfig.CurrentChannel.Connected = False Then
                Throw New System.Exception("USB Port is disconnected")
            End If

            progressBar.Step = 4 : progressBar.PerformStep()

            ' Both calls run once, before any DoRegProg write.
            SetToNonBindingData()
            mHwConfig.UpdateRegData()

            'write Network Config
            If mHwConfig.DoRegProg("WriteNetwork", "") = False Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 20 : progressBar.PerformStep()
            ' The groups are written in a fixed order: network, digital, analog, calendar. The
            ' first failure throws mHwConfig.ErrMessage and skips the remaining groups and the
            ' save.
            If mHwConfig.DoRegProg("WriteDigital", "") = False Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 16 : progressBar.PerformStep()
            If mHwConfig.DoRegProg("WriteAnalog", "") = False Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 20 : progressBar.PerformStep()
            If mHwConfig.DoRegProg("WriteCalendar", "") = False Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 16 : progressBar.PerformStep()

            ' The save command is sent only after all four groups succeed. Success requires
            ' "SVCR>OK" in the reply.
            pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(pBytSnd) = False Then
                Throw New System.Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            ' PerformStep reuses the last Step value of 16, taking the bar to 92.
            progressBar.PerformStep()

            pBytRcv = mHwConfig.CurrentChannel.GetByteData()
            pStrTmp = System.Text.ASCIIEncoding.ASCII.GetString(pBytRcv)

            If pStrTmp.Contains("SVCR>OK") Then
            Else
                Throw New System.Exception("Save config fail")
            End If
            progressBar.Value = progressBar.Maximum

            MessageBox.Show("Save config completely", "Utility")

            ' Leaving from inside Try still runs Finally, so the bar is hidden on success too.
            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            progressBar.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Appends text to the response box, moves the caret to the end and scrolls there. Refresh
    ''' repaints at once because btnStartCmd_Click's read loop keeps the UI thread busy between
    ''' reads.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text += msg
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs a modem command picked from cbxCommand. It sends the command, checks the first reply,
    ''' and then reads status lines until "END OF", a read failure, or "NO DATA TO UPLOAD". Each
    ''' line moves four stage indicators: modem, GPRS, server and upload. Afterwards it reports
    ''' success or failure based on pIsOk and offers to save the log.
    ''' </summary>
    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        Dim pMsg As String = ""
        Dim pIsOk As Boolean

        ' Clears the log and all four indicators so the new run starts from a blank state.
        txtCmdResp.Text = ""

        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        ' The command is picked by substring in the combo text; any other text leaves silently
        ' before anything is sent.
        If cbxCommand.Text.Contains("Create device") = True Then
            pMsg = "Do you want to create device?"
        ElseIf cbxCommand.Text.Contains("Edit device") = True Then
            pMsg = "Do you want to edit device?"
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            pMsg = "Do you want to upload data?"
        Else
            Exit Sub
        End If
        If MessageBox.Show(pMsg, "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim pBytTmp As Byte() = New Byte(1) {}
        pBytTmp(0) = 0 : pBytTmp(1) = 0
        Dim pBytSnd As Byte() = pBytTmp
        Dim pBytRcv As Byte() = pBytTmp
        Dim pStrTmp As String = ""

        ' Create device has three variants: chkBackup picks between two when radNewTab is checked,
        ' and the third is used otherwise. Edit device has two variants chosen by chkRemain.
        If cbxCommand.Text.Contains("Create device") Then
            If radNewTab.Checked Then
                If chkBackup.Checked Then
                    pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFCRBK" & vbCr)
                Else
                    pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFCRCL" & vbCr)
                End If
            Else
                pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFCRNT" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If chkRemain.Checked Then
                pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFEDUR" & vbCr)
            Else
                pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFEDRM" & vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            pBytSnd = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFUPDT" & vbCr)
        End If

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(pBytSnd) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility") : Exit Sub
        End If
        pBytRcv = mHwConfig.CurrentChannel.GetByteData()
        pStrTmp = System.Text.ASCIIEncoding.ASCII.GetString(pBytRcv)
        ' Only an "OK" first reply starts the read loop. The button and toolbar stay disabled
        ' until the loop re-enables them. "BUSY" and any other reply abort before the loop.
        If pStrTmp.Contains("OK") = True Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf pStrTmp.Contains("BUSY") = True Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Exit Sub
        Else
            MessageBox.Show("Modem is error", "Utility")
            Exit Sub
        End If

        pIsOk = False
        picModem.Image = My.Resources.Arrow
        ' With Step 0, pExCnt never advances, so the loop runs until an Exit For or Exit Sub.
        For pExCnt As Integer = 0 To 1 Step 0
            ' A much longer timeout than the 1000 used for the one-reply commands, because status
            ' lines arrive only as the modem progresses.
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000

            If mHwConfig.CurrentChannel.ReadMessage() = True Then
                pBytRcv = mHwConfig.CurrentChannel.GetByteData()
                pStrTmp = System.Text.ASCIIEncoding.ASCII.GetString(pBytRcv)

                ' Each line is matched against known phrases in this order, and the first match
                ' wins. Arrow marks the stage in progress, OK a finished stage and _Error a failed
                ' one, and later stages are usually cleared. Lines matching no phrase change no
                ' picture but are still logged.
                If pStrTmp.Contains("MODEM IS ON") = True Then
                    picModem.Image = My.Resources.OK
                    picStGPRS.Image = My.Resources.Arrow : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("WAITING FOR TURN ON MODEM") = True Then
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("RESTART MODEM") = True Then
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("UNABLE TO TURN ON MODEM") Then
                    picModem.Image = My.Resources._Error
                    picStServ.Image = Nothing : picStUp.Image = Nothing

                ElseIf pStrTmp.Contains(">> CONNECT GPRS COMPLETELY") = True Then
                    picStGPRS.Image = My.Resources.OK : picStServ.Image = My.Resources.Arrow : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("UNABLE TO DETECT BAUDRATE") Then
                    picStGPRS.Image = My.Resources._Error : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("UNABLE TO DETECT SIM") Then
                    picStGPRS.Image = My.Resources._Error : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("UNABLE TO REGISTER NETWORK") Then
                    picStGPRS.Image = My.Resources._Error : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains(">> CONNECT GPRS FAIL") Then
                    picStGPRS.Image = My.Resources._Error : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains(">> CONNECT GPRS TIME-OUT") Then
                    picStGPRS.Image = My.Resources._Error : picStServ.Image = Nothing : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("QUERY REMOTE IP FAIL") Then
                    picStServ.Image = My.Resources._Error : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("QUERY REMOTE IP TIME-OUT") Then
                    picStServ.Image = My.Resources._Error : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains(">> CONNECT SERVER COMPLETELY") Then
                    picStServ.Image = My.Resources.OK : picStUp.Image = My.Resources.Arrow
                ElseIf pStrTmp.Contains(">> CONNECT SERVER FAIL") Then
                    picStServ.Image = My.Resources._Error : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains(">> CONNECT SERVER TIME-OUT") Then
                    picStServ.Image = My.Resources._Error : picStUp.Image = Nothing
                ElseIf pStrTmp.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                    ' Every completion phrase sets pIsOk. It is never reset inside the loop, so an
                    ' error line arriving afterwards does not turn the final result into a
                    ' failure.
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("CREATE DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True
                ElseIf pStrTmp.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK : pIsOk = True

                ElseIf pStrTmp.Contains("NO DATA FROM SERVER") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error
                ElseIf pStrTmp.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error
                End If
                ' Every received line is appended to the log, whether or not it matched a phrase.
                ShowMessage(pStrTmp)
            Else
                ' A read failure or timeout ends the loop. The save prompt still follows, with
                ' pIsOk as it stood.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True : tlsControl.Enabled = True
                Exit For
            End If

            ' "END OF" is checked after the line is shown and ends the loop normally, leading to
            ' the result and save prompt.
            If (pStrTmp.Contains("END OF")) Then
                btnStartCmd.Enabled = True : tlsControl.Enabled = True
                Exit For
            End If

            ' "NO DATA TO UPLOAD" re-enables the controls and leaves without the result or save
            ' prompt.
            If pStrTmp.Contains("NO DATA TO UPLOAD") = True Then
                btnStartCmd.Enabled = True : tlsControl.Enabled = True
                Exit Sub
            End If
        Next

        ' The result message combines the chosen command with pIsOk. Example: Upload data with no
        ' completion line gives "Upload data fail. Do you want to save it?".
        pMsg = ""
        If cbxCommand.Text.Contains("Create device") Then
            If pIsOk Then
                pMsg = "Create device completely. "
            Else
                pMsg = "Create device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If pIsOk Then
                pMsg = "Edit device completely. "
            Else
                pMsg = "Edit device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            If pIsOk Then
                pMsg = "Upload data completely. "
            Else
                pMsg = "Upload data fail. "
            End If
        End If
        pMsg = pMsg + "Do you want to save it?"
        If MessageBox.Show(pMsg, "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        Try
            Me.Cursor = Cursors.WaitCursor 'change cursor to hourglass type

            ' Saves the whole log text as a .txt file chosen by the user.
            svRec.Filter = "Text Files ( *.txt )|*.txt"

            If (svRec.ShowDialog() = DialogResult.OK) Then
                Dim pBytes(64) As Byte

                ' False opens the file to overwrite it rather than append.
                Dim m_objWrite As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                m_objWrite.Write(txtCmdResp.Text)
                m_objWrite.Close()
                MessageBox.Show("Save file completely", "Utility")
            End If
        Catch ex As Exception
            MessageBox.Show("Error! " & ex.Message, "Utility")
        Finally
            Me.Cursor = Cursors.Default 'change cursor to normal type
        End Try
    End Sub

    ''' <summary>
    ''' Formats each byte as two uppercase hex digits in array order. Example: {&amp;H1A, &amp;H02}
    ''' gives "1A02", and an empty array gives "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim pVal As String = ""
        For I As Integer = 0 To xByte.Length - 1
            pVal += xByte(I).ToString("X2")
        Next
        Return pVal
    End Function
    ''' <summary>
    ''' Same formatting but from the last byte to the first. Example: {&amp;H1A, &amp;H02} gives
    ''' "021A".
    ''' </summary>
    Private Function ConvByteToAsciiSwap(ByVal xByte() As Byte) As String
        Dim pVal As String = ""
        For I As Integer = xByte.Length - 1 To 0 Step -1
            pVal += xByte(I).ToString("X2")
        Next
        Return pVal
    End Function

End Class
