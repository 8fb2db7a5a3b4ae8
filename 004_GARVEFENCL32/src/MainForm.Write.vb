' Checks multi-interval record and upload schedules set in time pickers, then writes the
' configuration to a device over the current channel. The Write handler runs both schedule checks
' first. Each check walks up to six start/stop pairs, turns every clock time into seconds after
' the first start (wrapping past midnight), and rejects the first time that goes backwards by
' moving that picker and returning False. After the user confirms, the handler reads the stored
' record count and may clear it. It then pushes register groups through mHwConfig and sends a save
' command, advancing progressBar along the way. Any failure after the prompt ends in a message
' box, and the bar is hidden again.
Imports System
Imports System.Text
Imports MELVANEX
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Handle Error Record And Upload Interval"
    ''' <summary>
    ''' Checks that the record start/stop times, taken in order, never go back in time within one
    ''' day counted from period 1's start. Only the first numTotalRec periods, up to six, are
    ''' checked. On the first violation the picker is reset to the time it must not precede, the tab
    ''' is shown and the picker focused, and False is returned. The caller then shows a message and
    ''' stops the write.
    ''' </summary>
    Private Function chkRecordInterval() As Boolean
        ' startPeriodInSec holds start 1 as seconds since midnight and stays fixed as the
        ' reference for every offset below. endPeriodInSec is reused for each later period's stop
        ' offset.
        Dim startPeriodInSec As Int32 = 0
        ' recIntv1InSec holds stop 1's offset; recIntv2InSec to recIntv6InSec hold the offsets of
        ' starts 2 to 6.
        Dim recIntv1InSec As Int32 = 0
        Dim recIntv2InSec As Int32 = 0
        Dim recIntv3InSec As Int32 = 0
        Dim recIntv4InSec As Int32 = 0
        Dim recIntv5InSec As Int32 = 0
        Dim recIntv6InSec As Int32 = 0
        Dim endPeriodInSec As Int32 = 0

        ' This is an exact, case-sensitive text match; any other mode text skips the whole check
        ' and returns True.
        If RecordMode.Text <> "Multi-Interval" Then Return True

        ' Cal span between start p1 and end p1
        startPeriodInSec = (tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60)
        ' Seconds are ignored; only hour*3600 + minute*60 is used. Offset rule for every time
        ' below: a time later than start 1 gives time minus start, and anything else, including
        ' exactly start 1, is taken as the next day. Example: start 1 22:00 (79200) and stop 1
        ' 02:00 (7200) give 86400 - 79200 + 7200 = 14400, four hours. A stop equal to the start
        ' gives 86400, a full day.
        recIntv1InSec = (tmRecStop1.Value.Hour * 3600) + (tmRecStop1.Value.Minute * 60)
        If recIntv1InSec > startPeriodInSec Then
            recIntv1InSec = recIntv1InSec - startPeriodInSec
        Else
            recIntv1InSec = (86400 - startPeriodInSec) + recIntv1InSec
        End If

        ' With one period, or a count below one, nothing is compared, so any single start/stop
        ' pair passes.
        If numTotalRec.Value < 2 Then Return True

        ' Cal span between start p2 and end p2
        recIntv2InSec = (tmRecStart2.Value.Hour * 3600) + (tmRecStart2.Value.Minute * 60)

        ' Start 2 follows the same wrap rule, so a start 2 equal to start 1 becomes 86400, the
        ' very end of the day.
        If recIntv2InSec > startPeriodInSec Then
            recIntv2InSec = recIntv2InSec - startPeriodInSec
        Else
            recIntv2InSec = (86400 - startPeriodInSec) + recIntv2InSec
        End If

        ' Start 2 must not come before stop 1, though equal is allowed. Example: start 1 22:00,
        ' stop 1 02:00 (offset 14400), start 2 01:00 gives 86400 - 79200 + 3600 = 10800 < 14400.
        ' So start 2 is reset to 02:00 and False is returned.
        If recIntv2InSec < recIntv1InSec Then
            ' Only stop 1's hour and minute are copied, onto today's date with zero seconds. The
            ' date part has no effect because only hour and minute are read. The corrected value
            ' is not re-checked here; the next Write click runs the check again.
            tmRecStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
            ' RecordTab is the tab page that holds these pickers.
            tabMain.SelectTab("RecordTab")
            ' The tab is selected before Focus so the picker is visible when focus is requested.
            tmRecStart2.Focus()
            Return False
        End If

        ' endPeriodInSec now holds stop 2's offset. From here on it holds the latest stop checked,
        ' which the next start is compared against.
        endPeriodInSec = (tmRecStop2.Value.Hour * 3600) + (tmRecStop2.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        ' Stop 2 must not come before start 2. If it does, it is reset to start 2, making a
        ' zero-length period that passes on the next check.
        If endPeriodInSec < recIntv2InSec Then
            tmRecStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop2.Focus()
            Return False
        End If

        ' Periods 3 to 6 repeat the same two checks, each only when numTotalRec is large enough; a
        ' count of 3 stops after stop 3.
        If numTotalRec.Value < 3 Then Return True

        ' Cal span between start p3 and end p3
        recIntv3InSec = (tmRecStart3.Value.Hour * 3600) + (tmRecStart3.Value.Minute * 60)

        If recIntv3InSec > startPeriodInSec Then
            recIntv3InSec = recIntv3InSec - startPeriodInSec
        Else
            recIntv3InSec = (86400 - startPeriodInSec) + recIntv3InSec
        End If

        ' From period 3 on, the start is compared with endPeriodInSec (the previous stop) rather
        ' than recIntv1InSec; it is the same rule as for period 2.
        If recIntv3InSec < endPeriodInSec Then
            tmRecStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart3.Focus()
            Return False
        End If

        endPeriodInSec = (tmRecStop3.Value.Hour * 3600) + (tmRecStop3.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < recIntv3InSec Then
            tmRecStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop3.Focus()
            Return False
        End If

        ' A count of 4 ends here once stop 4 has been checked.
        If numTotalRec.Value < 4 Then Return True

        ' Cal span between start p4 and end p4
        recIntv4InSec = (tmRecStart4.Value.Hour * 3600) + (tmRecStart4.Value.Minute * 60)

        If recIntv4InSec > startPeriodInSec Then
            recIntv4InSec = recIntv4InSec - startPeriodInSec
        Else
            recIntv4InSec = (86400 - startPeriodInSec) + recIntv4InSec
        End If

        If recIntv4InSec < endPeriodInSec Then
            tmRecStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart4.Focus()
            Return False
        End If

        endPeriodInSec = (tmRecStop4.Value.Hour * 3600) + (tmRecStop4.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < recIntv4InSec Then
            tmRecStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop4.Focus()
            Return False
        End If

        If numTotalRec.Value < 5 Then Return True

        ' Cal span between start p5 and end p5
        recIntv5InSec = (tmRecStart5.Value.Hour * 3600) + (tmRecStart5.Value.Minute * 60)

        If recIntv5InSec > startPeriodInSec Then
            recIntv5InSec = recIntv5InSec - startPeriodInSec
        Else
            recIntv5InSec = (86400 - startPeriodInSec) + recIntv5InSec
        End If

        If recIntv5InSec < endPeriodInSec Then
            tmRecStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart5.Focus()
            Return False
        End If

        endPeriodInSec = (tmRecStop5.Value.Hour * 3600) + (tmRecStop5.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < recIntv5InSec Then
            tmRecStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop5.Focus()
            Return False
        End If

        ' Six is the last period checked, so any larger count is treated as six.
        If numTotalRec.Value < 6 Then Return True

        ' Cal span between start p6 and end p6
        recIntv6InSec = (tmRecStart6.Value.Hour * 3600) + (tmRecStart6.Value.Minute * 60)

        If recIntv6InSec > startPeriodInSec Then
            recIntv6InSec = recIntv6InSec - startPeriodInSec
        Else
            recIntv6InSec = (86400 - startPeriodInSec) + recIntv6InSec
        End If

        If recIntv6InSec < endPeriodInSec Then
            tmRecStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart6.Focus()
            Return False
        End If

        endPeriodInSec = (tmRecStop6.Value.Hour * 3600) + (tmRecStop6.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < recIntv6InSec Then
            tmRecStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop6.Focus()
            Return False
        End If

        ' Reached only when every period up to six has passed both checks.
        Return True

    End Function

    ''' <summary>
    ''' Same algorithm as chkRecordInterval, applied to the upload pickers, gated by UploadMode and
    ''' numTotalUpl, and showing UploadTab on failure. Upload offsets are measured from upload start
    ''' 1, independent of the record schedule.
    ''' </summary>
    Private Function chkUploadInterval() As Boolean
        Dim startPeriodInSec As Int32 = 0
        Dim uplIntv1InSec As Int32 = 0
        Dim uplIntv2InSec As Int32 = 0
        Dim uplIntv3InSec As Int32 = 0
        Dim uplIntv4InSec As Int32 = 0
        Dim uplIntv5InSec As Int32 = 0
        Dim uplIntv6InSec As Int32 = 0
        Dim endPeriodInSec As Int32 = 0

        ' As with the record schedule, only the exact text "Multi-Interval" enables the check.
        If UploadMode.Text <> "Multi-Interval" Then Return True

        ' Cal span between start p1 and end p1
        startPeriodInSec = (tmUplStart1.Value.Hour * 3600) + (tmUplStart1.Value.Minute * 60)
        ' Example without a wrap: start 1 09:30 (34200) and stop 1 17:00 (61200) give 61200 -
        ' 34200 = 27000.
        uplIntv1InSec = (tmUplStop1.Value.Hour * 3600) + (tmUplStop1.Value.Minute * 60)
        If uplIntv1InSec > startPeriodInSec Then
            uplIntv1InSec = uplIntv1InSec - startPeriodInSec
        Else
            uplIntv1InSec = (86400 - startPeriodInSec) + uplIntv1InSec
        End If

        If numTotalUpl.Value < 2 Then Return True

        ' Cal span between start p2 and end p2
        uplIntv2InSec = (tmUplStart2.Value.Hour * 3600) + (tmUplStart2.Value.Minute * 60)

        If uplIntv2InSec > startPeriodInSec Then
            uplIntv2InSec = uplIntv2InSec - startPeriodInSec
        Else
            uplIntv2InSec = (86400 - startPeriodInSec) + uplIntv2InSec
        End If

        ' Start 2 may equal stop 1 but not precede it; on failure it is moved to stop 1's time.
        If uplIntv2InSec < uplIntv1InSec Then
            tmUplStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStart2.Focus()
            Return False
        End If

        endPeriodInSec = (tmUplStop2.Value.Hour * 3600) + (tmUplStop2.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < uplIntv2InSec Then
            tmUplStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStop2.Focus()
            Return False
        End If

        If numTotalUpl.Value < 3 Then Return True

        ' Cal span between start p3 and end p3
        uplIntv3InSec = (tmUplStart3.Value.Hour * 3600) + (tmUplStart3.Value.Minute * 60)

        If uplIntv3InSec > startPeriodInSec Then
            uplIntv3InSec = uplIntv3InSec - startPeriodInSec
        Else
            uplIntv3InSec = (86400 - startPeriodInSec) + uplIntv3InSec
        End If

        ' Each later start is compared with the previous upload stop held in endPeriodInSec.
        If uplIntv3InSec < endPeriodInSec Then
            tmUplStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStart3.Focus()
            Return False
        End If

        endPeriodInSec = (tmUplStop3.Value.Hour * 3600) + (tmUplStop3.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < uplIntv3InSec Then
            tmUplStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStop3.Focus()
            Return False
        End If

        If numTotalUpl.Value < 4 Then Return True

        ' Cal span between start p4 and end p4
        uplIntv4InSec = (tmUplStart4.Value.Hour * 3600) + (tmUplStart4.Value.Minute * 60)

        If uplIntv4InSec > startPeriodInSec Then
            uplIntv4InSec = uplIntv4InSec - startPeriodInSec
        Else
            uplIntv4InSec = (86400 - startPeriodInSec) + uplIntv4InSec
        End If

        If uplIntv4InSec < endPeriodInSec Then
            tmUplStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStart4.Focus()
            Return False
        End If

        endPeriodInSec = (tmUplStop4.Value.Hour * 3600) + (tmUplStop4.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < uplIntv4InSec Then
            tmUplStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStop4.Focus()
            Return False
        End If

        If numTotalUpl.Value < 5 Then Return True

        ' Cal span between start p5 and end p5
        uplIntv5InSec = (tmUplStart5.Value.Hour * 3600) + (tmUplStart5.Value.Minute * 60)

        If uplIntv5InSec > startPeriodInSec Then
            uplIntv5InSec = uplIntv5InSec - startPeriodInSec
        Else
            uplIntv5InSec = (86400 - startPeriodInSec) + uplIntv5InSec
        End If

        If uplIntv5InSec < endPeriodInSec Then
            tmUplStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStart5.Focus()
            Return False
        End If

        endPeriodInSec = (tmUplStop5.Value.Hour * 3600) + (tmUplStop5.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < uplIntv5InSec Then
            tmUplStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStop5.Focus()
            Return False
        End If

        ' A count above six is treated as six.
        If numTotalUpl.Value < 6 Then Return True

        ' Cal span between start p6 and end p6
        uplIntv6InSec = (tmUplStart6.Value.Hour * 3600) + (tmUplStart6.Value.Minute * 60)

        If uplIntv6InSec > startPeriodInSec Then
            uplIntv6InSec = uplIntv6InSec - startPeriodInSec
        Else
            uplIntv6InSec = (86400 - startPeriodInSec) + uplIntv6InSec
        End If

        If uplIntv6InSec < endPeriodInSec Then
            tmUplStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStart6.Focus()
            Return False
        End If

        endPeriodInSec = (tmUplStop6.Value.Hour * 3600) + (tmUplStop6.Value.Minute * 60)
        If endPeriodInSec > startPeriodInSec Then
            endPeriodInSec = endPeriodInSec - startPeriodInSec
        Else
            endPeriodInSec = (86400 - startPeriodInSec) + endPeriodInSec
        End If

        If endPeriodInSec < uplIntv6InSec Then
            tmUplStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
            tabMain.SelectTab("UploadTab")
            tmUplStop6.Focus()
            Return False
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Handles both the toolbar Write button and the Write menu item. Steps run in order:
    ''' connection checks, schedule checks, confirmation, record count query and optional clear,
    ''' register writes, then save. Returning before the Try sends nothing to the device.
    ''' </summary>
    Private Sub tsBtnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnWrite.Click, mnWrite.Click

        ' The Nothing check must come first, or reading Connected would throw a
        ' NullReferenceException.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        ' The record schedule is checked first, so an upload schedule error is reported only once
        ' the record schedule passes.
        If chkRecordInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Return
        End If
        If chkUploadInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", "Utility")
            Return
        End If

        Dim rstVal As Integer

        ' The DialogResult is stored as an Integer and compared back to DialogResult.No; a YesNo
        ' box yields only Yes or No.
        rstVal = MessageBox.Show("Do you want to write register?", "Utility", MessageBoxButtons.YesNo)

        If rstVal = DialogResult.No Then Return

        'Check record data in reader
        Try

            ' cmdBuf2 is reused for every command sent by this handler.
            Dim cmdBuf2 As Byte()
            ' Commands are sent as ASCII text ended by a carriage return (vbCr). Each one
            ' follows the same sequence: clear the receive buffer, set the timeout, send, then
            ' read the reply.
            cmdBuf2 = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
            mHwConfig.CurrentChannel.ClearRevBuffer()
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' A failed send shows the channel's ErrMessage and returns; Finally still runs, hiding
            ' a progress bar not yet shown.
            If mHwConfig.CurrentChannel.SendMessage(cmdBuf2) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Return
            End If

            Dim rcvBuf As Byte() = mHwConfig.CurrentChannel.GetByteData()
            ' ASCII decoding turns any byte above 127 into '?'.
            Dim rcvStr As String = System.Text.Encoding.ASCII.GetString(rcvBuf)

            ' Stays 0 when the reply lacks "RNUM>". In that case the clear prompt is skipped and
            ' txtNumRec keeps its previous text.
            Dim numOfRecord As UInt32 = 0

            ' Contains finds the marker anywhere, but Substring(5, 16) reads the 16 characters at
            ' index 5, which follow "RNUM>" when the reply starts with it. A reply shorter than 21
            ' characters makes Substring throw, and the Catch below shows that as a message.
            If rcvStr.Contains("RNUM>") Then

                Dim rcvByte() As Byte = ConvValueAsciiToByte(rcvStr.Substring(5, 16), 16)
                ' ToUInt32 throws if the converted array has fewer than four bytes.
                numOfRecord = BitConverter.ToUInt32(rcvByte, 0)

                txtNumRec.Text = numOfRecord.ToString
                ' Bytes 0-3 are the stored record count (bytes 4-7 the maximum), which decides
                ' whether to offer clearing. BitConverter reads them in the machine's byte order.
            End If

            ' With a count of zero, the handler goes straight to writing the configuration.
            If (numOfRecord > 0) Then

                'clear data in reader
                Dim rstVal2 As Integer = MessageBox.Show("There are some data in module. Do you want to clear them before writing config?", "Utility", MessageBoxButtons.YesNoCancel)

                ' Cancel abandons the whole write. No writes the configuration and leaves the
                ' stored records in place.
                If rstVal2 = DialogResult.Cancel Then Return
                If rstVal2 = DialogResult.Yes Then

                    cmdBuf2 = System.Text.Encoding.ASCII.GetBytes("#FFBIC2" & vbCr)
                    mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                    mHwConfig.CurrentChannel.ClearRevBuffer()
                    If mHwConfig.CurrentChannel.SendMessage(cmdBuf2) = False Then
                        MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                        Return
                    End If

                    rcvBuf = mHwConfig.CurrentChannel.GetByteData()
                    rcvStr = System.Text.Encoding.ASCII.GetString(rcvBuf)

                    ' Any reply without "BIC2>EMPTY" stops the write before any configuration is
                    ' sent.
                    If rcvStr.Contains("BIC2>EMPTY") = False Then
                        MessageBox.Show("Clear data error. Please check your connection.", "Utility")
                        Return
                    End If

                    ' The count display is reset only after the device confirms the clear.
                    txtNumRec.Text = "0"
                End If
            End If
            'End Checking

            progressBar.Visible = True
            ' Value is set back to 0 because the bar may have been filled to Maximum by an earlier
            ' write.
            progressBar.Value = 0

            ' The connection is checked again inside the Try, so a lost connection surfaces
            ' through the Catch message and Finally hides the bar.
            If mHwConfig.CurrentChannel Is Nothing Then Throw New Exception("USB Port is disconnected")
            If mHwConfig.CurrentChannel.Connected = False Then Throw New Exception("USB Port is disconnected")
            ' Step sizes 4, 20, 16, 20, 16, 16 and a final 16 after the save send add up to 108.
            ' Value is set to Maximum at the end anyway.
            progressBar.Step = 4
            progressBar.PerformStep()

            'Set to nonbinding data file
            SetToNonBindingData()

            ' UpdateRegData runs once before all register group writes. The groups go in order:
            ' network, digital, analog, calendar, tag. The first DoRegProg that returns False
            ' throws with mHwConfig.ErrMessage, so later groups and the save command are skipped.
            mHwConfig.UpdateRegData()
            If mHwConfig.DoRegProg("WriteNetwork", "") = False Then Throw New Exception(mHwConfig.ErrMessage)

            progressBar.Step = 20
            progressBar.PerformStep()

            If mHwConfig.DoRegProg("WriteDigital", "") = False Then Throw New Exception(mHwConfig.ErrMessage)

            progressBar.Step = 16
            progressBar.PerformStep()

            If mHwConfig.DoRegProg("WriteAnalog", "") = False Then Throw New Exception(mHwConfig.ErrMessage)

            progressBar.Step = 20
            progressBar.PerformStep()

            If mHwConfig.DoRegProg("WriteCalendar", "") = False Then Throw New Exception(mHwConfig.ErrMessage)

            progressBar.Step = 16
            progressBar.PerformStep()

            If mHwConfig.DoRegProg("WriteTag", "") = False Then Throw New Exception(mHwConfig.ErrMessage)

            progressBar.Step = 16
            progressBar.PerformStep()

            ' The save command is sent only after every register group succeeded. A send failure
            ' here throws with the channel's ErrMessage rather than mHwConfig's.
            cmdBuf2 = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            mHwConfig.CurrentChannel.ClearRevBuffer()
            If mHwConfig.CurrentChannel.SendMessage(cmdBuf2) = False Then Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)

            ' Step is still 16 from the tag step.
            progressBar.PerformStep()

            rcvBuf = mHwConfig.CurrentChannel.GetByteData()
            rcvStr = System.Text.Encoding.ASCII.GetString(rcvBuf)

            ' Only a reply containing "SVCR>OK" counts as success; anything else, including an
            ' empty reply, throws.
            If rcvStr.Contains("SVCR>OK") = False Then Throw New Exception("Save config fail")

            ' Fills the bar completely whatever the step total reached, just before the success
            ' message.
            progressBar.Value = progressBar.Maximum
            MessageBox.Show("Save config completely", "Utility")

        Catch ex As Exception
            ' Every exception raised in the Try ends here as a message showing its text: send
            ' failures, group write failures, parse errors and a failed save.
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs after success, after any exception, and after the early Returns, so the bar
            ' never stays visible.
            progressBar.Visible = False
        End Try
    End Sub

#Region "Show message status in Text Box"
    ' Show from any line under any text has been entered
    Private Sub ShowMessage(ByVal msg As String)
        ' Replaces the box's whole text rather than appending to it. The caret is then placed at
        ' the end, Select gives the box focus, and ScrollToCaret brings the last line into view.
        ' Me.Refresh repaints the form at once, so the message shows even when called during long
        ' work on the UI thread.
        txtCmdResp.Text = msg
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)        ' Scroll to the last text
        txtCmdResp.Select()                                     ' Draw a select area
        txtCmdResp.ScrollToCaret()                              ' Scroll to the caret location
        Me.Refresh()
    End Sub
#End Region
End Class
