' Checks the multi-interval record and upload schedules on the form, then writes the configuration
' to the module over the current channel. The Write button or menu item runs tsBtnWrite_Click,
' which first calls chkRecordInterval and chkUploadInterval. When an interval overlaps, either
' check corrects one time picker and stops the write. The handler then reads the module's record
' count and, if there is data, offers to clear it. It then writes five register groups through
' mHwConfig and sends a save command, moving progressBar after each step. ShowMessage appends text
' to the txtCmdResp log and keeps it scrolled to the end.
Imports GARVEFEN.sysModule29

Imports MELVANEX1.CommandObj
Imports MELVANEX1.HwConfigBase

Imports MELVANEX1.UartChannel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the record intervals follow each other in order within one 24-hour cycle
    ''' that starts at interval 1's start. Only the first numTotalRec intervals (up to six) are
    ''' checked. On the first overlap it changes the offending picker, selects the Record tab and
    ''' returns False. Any mode other than "Multi-Interval" passes without checks.
    ''' </summary>
    Private Function chkRecordInterval() As Boolean
        'Check that user arrange interval respectively
        If RecordMode.Text <> "Multi-Interval" Then
            Return True
        End If

        ' Int_Start holds interval 1's start in seconds since midnight, and every other time is
        ' turned into an offset after it. Int_End holds the offset of the most recent stop, and
        ' time_Check holds the offset of the start being tested.
        Dim Int_Start As Integer
        Dim Int_End As Integer
        Dim time_Check As Integer

        ' Only hour and minute are used, so seconds in the pickers never affect the check.
        Int_Start = (tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60)
        Int_End = (tmRecStop1.Value.Hour * 3600) + (tmRecStop1.Value.Minute * 60)

        ' Wraps past midnight. For example, start 22:00 (79200) and stop 02:00 (7200) give 86400 -
        ' 79200 + 7200 = 14400, a 4-hour interval. A stop equal to the start is not greater, so it
        ' becomes 86400, a full day.
        If Int_End > Int_Start Then
            Int_End = Int_End - Int_Start
        Else
            Int_End = (86400 - Int_Start) + Int_End
        End If

        ' With fewer than two intervals, interval 1 alone cannot overlap anything, so no picker is
        ' touched.
        If numTotalRec.Value < 2 Then Return True
        time_Check = (tmRecStart2.Value.Hour * 3600) + (tmRecStart2.Value.Minute * 60)
        ' Same wrap as for the stop. For example, with start1 22:00 and stop1 02:00, a start2 of
        ' 01:00 gives an offset of 10800, which is below 14400, so it overlaps.
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        ' A start is allowed to equal the previous stop, because only a strictly smaller offset
        ' counts as an overlap.
        If time_Check < Int_End Then
            ' On overlap the start is moved to the previous stop's hour and minute, with seconds
            ' zero and today's date. The Record tab is then shown with this picker focused, so
            ' the user sees the corrected value before trying again.
            tmRecStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
            Me.tabMain.SelectTab("RecordTab")
            tmRecStart2.Focus()
            Return False
        Else
            ' Int_End is reused for this interval's own stop offset. The next block then compares
            ' its start against this value, so the intervals are chained in order.
            Int_End = (tmRecStop2.Value.Hour * 3600) + (tmRecStop2.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            ' A stop whose offset comes before its own start is corrected to the start's hour and
            ' minute, which leaves a zero-length interval that passes the next run.
            If Int_End < time_Check Then
                tmRecStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
                Me.tabMain.SelectTab("RecordTab")
                tmRecStop2.Focus()
                Return False
            End If
        End If

        ' Each remaining block repeats the same pair of checks for the next interval. The previous
        ' stop is always taken from Int_End, while Int_Start stays fixed at interval 1's start.
        If numTotalRec.Value < 3 Then Return True
        time_Check = (tmRecStart3.Value.Hour * 3600) + (tmRecStart3.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmRecStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
            Me.tabMain.SelectTab("RecordTab")
            tmRecStart3.Focus()
            Return False
        Else
            Int_End = (tmRecStop3.Value.Hour * 3600) + (tmRecStop3.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmRecStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
                Me.tabMain.SelectTab("RecordTab")
                tmRecStop3.Focus()
                Return False
            End If
        End If

        If numTotalRec.Value < 4 Then Return True
        time_Check = (tmRecStart4.Value.Hour * 3600) + (tmRecStart4.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmRecStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
            Me.tabMain.SelectTab("RecordTab")
            tmRecStart4.Focus()
            Return False
        Else
            Int_End = (tmRecStop4.Value.Hour * 3600) + (tmRecStop4.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmRecStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
                Me.tabMain.SelectTab("RecordTab")
                tmRecStop4.Focus()
                Return False
            End If
        End If

        If numTotalRec.Value < 5 Then Return True
        time_Check = (tmRecStart5.Value.Hour * 3600) + (tmRecStart5.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmRecStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            Me.tabMain.SelectTab("RecordTab")
            tmRecStart5.Focus()
            Return False
        Else
            Int_End = (tmRecStop5.Value.Hour * 3600) + (tmRecStop5.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmRecStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
                Me.tabMain.SelectTab("RecordTab")
                tmRecStop5.Focus()
                Return False
            End If
        End If

        ' Six is the highest count checked. A larger numTotalRec value still passes once interval
        ' 6 is in order.
        If numTotalRec.Value < 6 Then Return True
        time_Check = (tmRecStart6.Value.Hour * 3600) + (tmRecStart6.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmRecStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            Me.tabMain.SelectTab("RecordTab")
            tmRecStart6.Focus()
            Return False
        Else
            Int_End = (tmRecStop6.Value.Hour * 3600) + (tmRecStop6.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmRecStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
                Me.tabMain.SelectTab("RecordTab")
                tmRecStop6.Focus()
                Return False
            End If
        End If

        ' Reached only when every counted interval starts at or after the previous stop and stops
        ' at or after its own start.
        Return True

    End Function

    ''' <summary>
    ''' Same validation as chkRecordInterval, applied to the upload pickers. The count comes from
    ''' numTotalUpl, and the Upload tab is selected when a picker is corrected.
    ''' </summary>
    Private Function chkUploadInterval() As Boolean
        'Check that user arrange interval respectively
        If UploadMode.Text <> "Multi-Interval" Then
            Return True
        End If

        Dim Int_Start As Integer
        Dim Int_End As Integer
        Dim time_Check As Integer

        ' Offsets are again measured from interval 1's start, wrapping at 86400 seconds.
        Int_Start = (tmUplStart1.Value.Hour * 3600) + (tmUplStart1.Value.Minute * 60)
        Int_End = (tmUplStop1.Value.Hour * 3600) + (tmUplStop1.Value.Minute * 60)

        If Int_End > Int_Start Then
            Int_End = Int_End - Int_Start
        Else
            Int_End = (86400 - Int_Start) + Int_End
        End If

        If numTotalUpl.Value < 2 Then Return True
        time_Check = (tmUplStart2.Value.Hour * 3600) + (tmUplStart2.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        ' On overlap the start is set to the previous stop's hour and minute, using today's date
        ' and zero seconds.
        If time_Check < Int_End Then
            tmUplStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            Me.tabMain.SelectTab("UploadTab")
            tmUplStart2.Focus()
            Return False
        Else
            Int_End = (tmUplStop2.Value.Hour * 3600) + (tmUplStop2.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmUplStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
                Me.tabMain.SelectTab("UploadTab")
                tmUplStop2.Focus()
                Return False
            End If
        End If

        If numTotalUpl.Value < 3 Then Return True
        time_Check = (tmUplStart3.Value.Hour * 3600) + (tmUplStart3.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmUplStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            Me.tabMain.SelectTab("UploadTab")
            tmUplStart3.Focus()
            Return False
        Else
            Int_End = (tmUplStop3.Value.Hour * 3600) + (tmUplStop3.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmUplStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
                Me.tabMain.SelectTab("UploadTab")
                tmUplStop3.Focus()
                Return False
            End If
        End If

        If numTotalUpl.Value < 4 Then Return True
        time_Check = (tmUplStart4.Value.Hour * 3600) + (tmUplStart4.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmUplStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
            Me.tabMain.SelectTab("UploadTab")
            tmUplStart4.Focus()
            Return False
        Else
            Int_End = (tmUplStop4.Value.Hour * 3600) + (tmUplStop4.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmUplStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
                Me.tabMain.SelectTab("UploadTab")
                tmUplStop4.Focus()
                Return False
            End If
        End If

        If numTotalUpl.Value < 5 Then Return True
        time_Check = (tmUplStart5.Value.Hour * 3600) + (tmUplStart5.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmUplStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
            Me.tabMain.SelectTab("UploadTab")
            tmUplStart5.Focus()
            Return False
        Else
            Int_End = (tmUplStop5.Value.Hour * 3600) + (tmUplStop5.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmUplStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
                Me.tabMain.SelectTab("UploadTab")
                tmUplStop5.Focus()
                Return False
            End If
        End If

        ' Six upload intervals at most are validated.
        If numTotalUpl.Value < 6 Then Return True
        time_Check = (tmUplStart6.Value.Hour * 3600) + (tmUplStart6.Value.Minute * 60)
        If time_Check > Int_Start Then
            time_Check = time_Check - Int_Start
        Else
            time_Check = (86400 - Int_Start) + time_Check
        End If

        If time_Check < Int_End Then
            tmUplStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
            Me.tabMain.SelectTab("UploadTab")
            tmUplStart6.Focus()
            Return False
        Else
            Int_End = (tmUplStop6.Value.Hour * 3600) + (tmUplStop6.Value.Minute * 60)
            If Int_End > Int_Start Then
                Int_End = Int_End - Int_Start
            Else
                Int_End = (86400 - Int_Start) + Int_End
            End If

            If Int_End < time_Check Then
                tmUplStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
                Me.tabMain.SelectTab("UploadTab")
                tmUplStop6.Focus()
                Return False
            End If
        End If

        ' Every counted upload interval is in order.
        Return True
    End Function


    ''' <summary>
    ''' Handles both the toolbar button and the menu item. Nothing is sent to the module until the
    ''' connection, both schedules and the user's confirmation have all passed.
    ''' </summary>
    Private Sub tsBtnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnWrite.Click, mnWrite.Click
        ' A missing channel and a closed channel give the same message. Both are tested before the
        ' channel is used.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        ' A failed check has already changed a picker and switched tabs, so the user sees the
        ' corrected value behind this message.
        If chkRecordInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        End If

        If chkUploadInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Exit Sub
        End If

        ' Only an explicit No cancels here.
        If MessageBox.Show("Do you want to write register?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' From here on, every failure either exits after a message or throws to the Catch. In all
        ' cases the Finally hides the progress bar.
        Try
            ' Asks the module for its stored record count. The command is ASCII text ending in a
            ' carriage return.
            Dim bData As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
            ' The timeout is set to 1000 again before each exchange in this handler.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(bData) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If

            ' The reply is read only after SendMessage has succeeded, and it is decoded as ASCII
            ' before the marker search.
            bData = mHwConfig.CurrentChannel.GetByteData
            Dim sData As String = System.Text.Encoding.ASCII.GetString(bData)

            Dim recordCount As UInt32 = 0
            ' Substring(5, 16) assumes the reply starts with "RNUM>" followed by at least 16
            ' characters. A shorter reply throws and is reported through the Catch. If the marker
            ' is missing, recordCount stays 0 and no clear is offered.
            If sData.Contains("RNUM>") Then
                Dim bVal() As Byte
                ' The returned bytes are read as two UInt32 values in the machine's byte order, so
                ' they must hold at least eight. Bytes 0-3 (the stored record count) fill txtNumRec
                ' and decide whether a clear is offered; bytes 4-7 hold the maximum.
                bVal = ConvValueAsciiToByte(sData.Substring(5, 16), 16)
                recordCount = BitConverter.ToUInt32(bVal, 0)
                txtNumRec.Text = recordCount.ToString
            End If

            ' A count of zero skips the question and goes straight to writing.
            If recordCount > 0 Then
                ' Cancel stops the whole write. No keeps the data and still writes the
                ' configuration. Yes clears the data first.
                Dim dResult As DialogResult = MessageBox.Show("There are some data in module. Do you want to clear them before writing config?", "Utility", MessageBoxButtons.YesNoCancel)
                If dResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                ElseIf dResult = Windows.Forms.DialogResult.Yes Then
                    ' Sends the clear command. The write goes on only if the reply contains
                    ' "BIC2>EMPTY", after which the displayed count is reset to 0.
                    bData = System.Text.Encoding.ASCII.GetBytes("#FFBIC2" & vbCr)
                    mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                    If Not mHwConfig.CurrentChannel.SendMessage(bData) Then
                        MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                        Exit Sub
                    End If
                    bData = mHwConfig.CurrentChannel.GetByteData
                    sData = System.Text.Encoding.ASCII.GetString(bData)
                    If Not sData.Contains("BIC2>EMPTY") Then
                        MessageBox.Show("Clear data error. Please check your connection.", "Utility")
                        Exit Sub
                    Else
                        txtNumRec.Text = "0"
                    End If
                End If
            End If

            ' The bar is shown only after the confirmation dialogs, so cancelling earlier never
            ' flashes it.
            progressBar.Visible = True
            progressBar.Value = 0

            ' The connection is checked again because time may have passed during the dialogs.
            ' Throwing sends the message through the Catch, and the Finally hides the bar.
            If mHwConfig.CurrentChannel Is Nothing Then Throw New Exception("USB Port is disconnected")
            If Not mHwConfig.CurrentChannel.Connected Then Throw New Exception("USB Port is disconnected")

            ' The steps add up to 4 + 20 + 16 + 20 + 16 + 16 + 16 = 108. PerformStep stops at
            ' Maximum, so the bar never overruns.
            progressBar.Step = 4
            progressBar.PerformStep()

            SetToNonBindingData()
            'save value from tab to object first
            mHwConfig.UpdateRegData()

            ' The register groups are written in a fixed order: network, digital, analog,
            ' calendar, tag. The first failure throws mHwConfig.ErrMessage, skips the remaining
            ' groups and does not send the save command.
            If Not mHwConfig.DoRegProg("WriteNetwork", "") Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteDigital", "") Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteAnalog", "") Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteCalendar", "") Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteTag", "") Then Throw New Exception(mHwConfig.ErrMessage)
            progressBar.Step = 16
            progressBar.PerformStep()

            ' Sends the save command after all groups are written. This step reuses the last Step
            ' value of 16.
            bData = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(bData) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()

            bData = mHwConfig.CurrentChannel.GetByteData
            sData = System.Text.Encoding.ASCII.GetString(bData)

            ' Success is judged only by the reply containing "SVCR>OK". Any other text is reported
            ' as a failed save.
            If Not sData.Contains("SVCR>OK") Then
                Throw New Exception("Save config fail")
            End If
            ' Setting Value to Maximum fills the bar whatever Maximum is set to.
            progressBar.Value = progressBar.Maximum

            MessageBox.Show("Save config completely", "Utility")
        Catch ex As Exception
            ' Shows the message of any exception, including channel errors, failed register writes
            ' and a reply too short for Substring.
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs on every exit from the Try, including the Exit Sub paths, so the bar never
            ' stays visible.
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Appends msg to the log without adding a line break. The caller must include any separator it
    ''' needs.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text += msg
        ' Puts the caret at the end of the text so that ScrollToCaret brings the newest text into
        ' view.
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        ' Repaints the form at once, so the appended text shows even while the handler that called
        ' this is still running.
        Me.Refresh()
    End Sub


End Class
