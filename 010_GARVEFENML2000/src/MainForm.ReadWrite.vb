' Handles reading the device configuration into the form and writing it back, over the channel
' held by mHwConfig, and keeps the record-window controls and the log table name in step with user
' edits. Reading runs six named DoRegProg read steps in a fixed order, then moves the results into
' the bound objects, bindings and unbound controls, and redraws the record picture. Writing first
' validates the record and upload time windows with chkRecordInterval and chkUploadInterval. It
' then asks the device how many records it holds and lets the user save or clear them, runs four
' DoRegProg write steps and finishes with a save command that must be acknowledged. Each handler
' reloads mSystem from BscSystemInfo.DataSource before using it for message box captions, and both
' transfer handlers share progressBar, hiding it in Finally whatever the outcome.
Option Strict On
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables the controls of the first N record windows, where N is numTotalRec, and disables the
    ''' rest, so the user edits only the windows that chkRecordInterval will later check. Each
    ''' window has a label, start and stop pickers, an interval combo and an averaging combo. For
    ''' example, a value of 3 enables rows 1 to 3 and disables rows 4 to 6.
    ''' </summary>
    Private Sub numTotalRec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTotalRec.ValueChanged
        ' Window 1 is enabled before the value is tested, so it stays editable for any count,
        ' including values outside 1 to 6.
        lbRec1.Enabled = True : tmRecStart1.Enabled = True : tmRecStop1.Enabled = True : cmbRecItv1.Enabled = True : cmbRecAvg1.Enabled = True
        ' Only the values 1 to 6 have a branch; any other value leaves rows 2 to 6 as they were.
        If numTotalRec.Value = 1 Then
            lbRec2.Enabled = False : lbRec3.Enabled = False : lbRec4.Enabled = False : lbRec5.Enabled = False : lbRec6.Enabled = False
            tmRecStart2.Enabled = False : tmRecStart3.Enabled = False : tmRecStart4.Enabled = False : tmRecStart5.Enabled = False : tmRecStart6.Enabled = False
            tmRecStop2.Enabled = False : tmRecStop3.Enabled = False : tmRecStop4.Enabled = False : tmRecStop5.Enabled = False : tmRecStop6.Enabled = False
            cmbRecItv2.Enabled = False : cmbRecItv3.Enabled = False : cmbRecItv4.Enabled = False : cmbRecItv5.Enabled = False : cmbRecItv6.Enabled = False
            cmbRecAvg2.Enabled = False : cmbRecAvg3.Enabled = False : cmbRecAvg4.Enabled = False : cmbRecAvg5.Enabled = False : cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 2 Then
            lbRec2.Enabled = True : lbRec3.Enabled = False : lbRec4.Enabled = False : lbRec5.Enabled = False : lbRec6.Enabled = False
            tmRecStart2.Enabled = True : tmRecStart3.Enabled = False : tmRecStart4.Enabled = False : tmRecStart5.Enabled = False : tmRecStart6.Enabled = False
            tmRecStop2.Enabled = True : tmRecStop3.Enabled = False : tmRecStop4.Enabled = False : tmRecStop5.Enabled = False : tmRecStop6.Enabled = False
            cmbRecItv2.Enabled = True : cmbRecItv3.Enabled = False : cmbRecItv4.Enabled = False : cmbRecItv5.Enabled = False : cmbRecItv6.Enabled = False
            cmbRecAvg2.Enabled = True : cmbRecAvg3.Enabled = False : cmbRecAvg4.Enabled = False : cmbRecAvg5.Enabled = False : cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 3 Then
            lbRec2.Enabled = True : lbRec3.Enabled = True : lbRec4.Enabled = False : lbRec5.Enabled = False : lbRec6.Enabled = False
            tmRecStart2.Enabled = True : tmRecStart3.Enabled = True : tmRecStart4.Enabled = False : tmRecStart5.Enabled = False : tmRecStart6.Enabled = False
            tmRecStop2.Enabled = True : tmRecStop3.Enabled = True : tmRecStop4.Enabled = False : tmRecStop5.Enabled = False : tmRecStop6.Enabled = False
            cmbRecItv2.Enabled = True : cmbRecItv3.Enabled = True : cmbRecItv4.Enabled = False : cmbRecItv5.Enabled = False : cmbRecItv6.Enabled = False
            cmbRecAvg2.Enabled = True : cmbRecAvg3.Enabled = True : cmbRecAvg4.Enabled = False : cmbRecAvg5.Enabled = False : cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 4 Then
            lbRec2.Enabled = True : lbRec3.Enabled = True : lbRec4.Enabled = True : lbRec5.Enabled = False : lbRec6.Enabled = False
            tmRecStart2.Enabled = True : tmRecStart3.Enabled = True : tmRecStart4.Enabled = True : tmRecStart5.Enabled = False : tmRecStart6.Enabled = False
            tmRecStop2.Enabled = True : tmRecStop3.Enabled = True : tmRecStop4.Enabled = True : tmRecStop5.Enabled = False : tmRecStop6.Enabled = False
            cmbRecItv2.Enabled = True : cmbRecItv3.Enabled = True : cmbRecItv4.Enabled = True : cmbRecItv5.Enabled = False : cmbRecItv6.Enabled = False
            cmbRecAvg2.Enabled = True : cmbRecAvg3.Enabled = True : cmbRecAvg4.Enabled = True : cmbRecAvg5.Enabled = False : cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 5 Then
            lbRec2.Enabled = True : lbRec3.Enabled = True : lbRec4.Enabled = True : lbRec5.Enabled = True : lbRec6.Enabled = False
            tmRecStart2.Enabled = True : tmRecStart3.Enabled = True : tmRecStart4.Enabled = True : tmRecStart5.Enabled = True : tmRecStart6.Enabled = False
            tmRecStop2.Enabled = True : tmRecStop3.Enabled = True : tmRecStop4.Enabled = True : tmRecStop5.Enabled = True : tmRecStop6.Enabled = False
            cmbRecItv2.Enabled = True : cmbRecItv3.Enabled = True : cmbRecItv4.Enabled = True : cmbRecItv5.Enabled = True : cmbRecItv6.Enabled = False
            cmbRecAvg2.Enabled = True : cmbRecAvg3.Enabled = True : cmbRecAvg4.Enabled = True : cmbRecAvg5.Enabled = True : cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 6 Then
            lbRec2.Enabled = True : lbRec3.Enabled = True : lbRec4.Enabled = True : lbRec5.Enabled = True : lbRec6.Enabled = True
            tmRecStart2.Enabled = True : tmRecStart3.Enabled = True : tmRecStart4.Enabled = True : tmRecStart5.Enabled = True : tmRecStart6.Enabled = True
            tmRecStop2.Enabled = True : tmRecStop3.Enabled = True : tmRecStop4.Enabled = True : tmRecStop5.Enabled = True : tmRecStop6.Enabled = True
            cmbRecItv2.Enabled = True : cmbRecItv3.Enabled = True : cmbRecItv4.Enabled = True : cmbRecItv5.Enabled = True : cmbRecItv6.Enabled = True
            cmbRecAvg2.Enabled = True : cmbRecAvg3.Enabled = True : cmbRecAvg4.Enabled = True : cmbRecAvg5.Enabled = True : cmbRecAvg6.Enabled = True
        End If

        ' A fresh bitmap sized to picBoxRec is built on every change and passed first to
        ' drawTableRec and then to brushItvRec, so the record picture follows the new count at
        ' once.
        Dim bmpTmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmpTmp)
        brushItvRec(bmpTmp)
    End Sub

    ''' <summary>
    ''' Shows the table name the log will use. Typed text is shown as it is, and an empty box falls
    ''' back to a default built from the device model and serial.
    ''' </summary>
    Private Sub txtTableName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        ' mSystem is read again here so the default name uses the model and serial currently
        ' bound, for example after a register read has replaced them.
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)
        If txtTableName.Text = "" Then
            ' With Model_Name "M1" and Serial_Number "42", for example, the label reads
            ' wsv_log_M1_42.
            lbTableName.Text = "wsv_log_" & mSystem.Model_Name & "_" & mSystem.Serial_Number
        Else
            lbTableName.Text = txtTableName.Text
        End If
    End Sub

    ''' <summary>
    ''' Reads every configuration block from the device after a Yes/No confirmation and loads the
    ''' values into the form. The first failed step stops the sequence and its error text is shown.
    ''' </summary>
    Private Sub tsBtnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRead.Click
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)
        ' The Nothing test must come before the Connected test, because reading Connected on a
        ' missing channel would raise an exception outside the Try block.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        ' Answering No leaves before the progress bar appears or anything is sent, so nothing on
        ' the form changes.
        If MessageBox.Show("Do you want to read register?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        ' Each failed read is turned into an exception carrying mHwConfig.ErrMessage. The single
        ' Catch then reports the first failure and skips the later steps and the form refresh, so
        ' the form keeps its earlier values.
        Try
            progressBar.Visible = True
            progressBar.Value = 0
            progressBar.Step = 4
            progressBar.PerformStep()
            ' DoRegProg reports failure by returning False rather than by throwing, so each call
            ' is tested and converted into an exception here.
            If mHwConfig.DoRegProg("ReadSystem", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadNetwork", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadDigital", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadAnalog", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalendar", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("ReadCalibrate", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            ' These three calls run in this order, and only after all six reads have succeeded, so
            ' the bound objects, the bindings and the unbound controls are filled from one
            ' complete set of read data.
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
            progressBar.Value = progressBar.Maximum
            ' The record picture is redrawn after the refresh, so it reflects the window settings
            ' just loaded rather than the earlier ones.
            Dim bmpTmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmpTmp)
            brushItvRec(bmpTmp)
            MessageBox.Show("Read config completely", mSystem.Model_Name)
        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            ' Runs on success, on a caught failure and after the success message, so the bar never
            ' stays visible.
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the active record windows follow each other in order within one 24-hour span
    ''' that begins at window 1's start. Seconds are ignored; only hour and minute count. On the
    ''' first conflict it moves that time picker to the earliest allowed time, shows RecordTab,
    ''' focuses the picker and returns False. It returns True without checking when the mode text is
    ''' not Multi-Interval.
    ''' </summary>
    Private Function chkRecordInterval() As Boolean
        '//     Reset
        If RecordMode.Text = "Multi-Interval" Then
            ' All four values are seconds measured forward from window 1's start, wrapping past
            ' midnight. Comparing these offsets puts the windows in order around a single day.
            Dim start1, stop1, startnext, stopnext As Integer
            start1 = 0 : stop1 = 0 : startnext = 0 : stopnext = 0

            '//     Caculate total freq time of TAB_CHANNEL1, others will     refer to this
            start1 = (tmRecStart1.Value.Hour * 3600) + (tmRecStart1.Value.Minute * 60)
            ' Only the hour and minute are used, so seconds on the picker never affect the check.
            stop1 = (tmRecStop1.Value.Hour * 3600) + tmRecStop1.Value.Minute * 60
            ' After this test stop1 holds window 1's length. For example, with start 22:00 (79200)
            ' and stop 02:00 (7200), stop1 becomes 86400 - 79200 + 7200 = 14400, which is four
            ' hours. A stop equal to the start gives 86400, a full day.
            If stop1 > start1 Then
                stop1 = stop1 - start1
            Else
                stop1 = 86400 - start1 + stop1
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process record order#2
            '////////////////////////////////////////////////////////////////////////////
            If numTotalRec.Value < 2 Then
                ' With one window there is nothing to order, so window 1 is accepted whatever its
                ' times.
                Return True
            End If
            '//     Caculate total freq time of next channel
            startnext = (tmRecStart2.Value.Hour * 3600) + (tmRecStart2.Value.Minute * 60)
            ' Maps window 2's start to an offset from window 1's start. In the example above, a
            ' start of 01:00 (3600) is not greater than 79200, so it becomes 86400 - 79200 + 3600
            ' = 10800. A start equal to window 1's start maps to 86400, the end of the day.
            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '//     Must startnext of put current freq time
            If startnext < stop1 Then
                ' In the example, 10800 is less than 14400, so window 2's start is moved to 02:00,
                ' window 1's stop, on today's date with zero seconds. Because window 1's stop maps
                ' to exactly stop1, the moved start passes the check on the next run.
                tmRecStart2.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
                ' The tab is selected before Focus is called, so the picker being focused is on
                ' the visible page.
                tabMain.SelectTab("RecordTab")
                tmRecStart2.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmRecStop2.Value.Hour * 3600) + (tmRecStop2.Value.Minute * 60)

            ' Window 2's stop uses the same offset mapping. It may equal startnext, because only a
            ' smaller offset is rejected, so a zero-length window passes.
            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                ' The stop is pulled back to window 2's own start, the earliest stop this check
                ' accepts.
                tmRecStop2.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStop2.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process record order#3
            '////////////////////////////////////////////////////////////////////////////
            If numTotalRec.Value < 3 Then
                ' From here on, stopnext holds the previous window's end offset, and each later
                ' start is compared with it rather than with stop1.
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmRecStart3.Value.Hour * 3600) + (tmRecStart3.Value.Minute * 60)

            ' Same offset mapping as for window 2. Because offsets only grow around the day from
            ' window 1's start, a window that wraps past window 1's start is caught as out of
            ' order.
            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext of put current freq time
            If startnext < stopnext Then     '' back to the end of current freq time before
                ' The start is moved to window 2's stop, the point where the previous window ends.
                tmRecStart3.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStart3.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmRecStop3.Value.Hour * 3600) + (tmRecStop3.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                tmRecStop3.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStop3.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process record order#4
            '////////////////////////////////////////////////////////////////////////////
            If numTotalRec.Value < 4 Then
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmRecStart4.Value.Hour * 3600) + (tmRecStart4.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext of put current freq time
            If startnext < stopnext Then     '' back to the end of current freq time before
                ' Window 4's start is moved to window 3's stop.
                tmRecStart4.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStart4.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmRecStop4.Value.Hour * 3600) + (tmRecStop4.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                ' Window 4's stop is set to its own start time.
                tmRecStop4.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStop4.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process record order#5
            '////////////////////////////////////////////////////////////////////////////
            If numTotalRec.Value < 5 Then
                ' A count of 4 ends the check here with windows 1 to 4 in order.
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmRecStart5.Value.Hour * 3600) + (tmRecStart5.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext of put current freq time
            If startnext < stopnext Then     '' back to the end of current freq time before
                tmRecStart5.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStart5.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmRecStop5.Value.Hour * 3600) + (tmRecStop5.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                tmRecStop5.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStop5.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process record order#6
            '////////////////////////////////////////////////////////////////////////////
            If numTotalRec.Value < 6 Then
                ' A count of 5 returns here, so the window 6 pickers are not read.
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmRecStart6.Value.Hour * 3600) + (tmRecStart6.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext of put current freq time
            If startnext < stopnext Then     '' back to the end of current freq time before
                ' Window 6's start is moved to window 5's stop.
                tmRecStart6.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStart6.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmRecStop6.Value.Hour * 3600) + (tmRecStop6.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                ' Window 6's stop is set to its own start time.
                tmRecStop6.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
                tabMain.SelectTab("RecordTab")
                tmRecStop6.Focus()
                Return False
            End If

        End If

        ' Reached when the mode is not Multi-Interval, or when all six windows are in order.
        Return True
    End Function

    ''' <summary>
    ''' Applies the same ordering rule as chkRecordInterval to the upload windows, using the tmUpl
    ''' pickers and the numTotalUpl count. Window 1's start anchors the offsets, and each start and
    ''' stop may not fall before the previous boundary. On the first conflict it moves the picker to
    ''' the earliest allowed time, shows CalendarTab, focuses the picker and returns False. It
    ''' returns True without checking unless UploadMode reads Multi-Interval.
    ''' </summary>
    Private Function chkUploadInterval() As Boolean
        '//     Reset
        If UploadMode.Text = "Multi-Interval" Then
            Dim start1, stop1, startnext, stopnext As Integer
            start1 = 0 : stop1 = 0 : startnext = 0 : stopnext = 0

            '//     Caculate total freq time of TAB_CHANNEL1, others will     refer to this
            start1 = (tmUplStart1.Value.Hour * 3600) + (tmUplStart1.Value.Minute * 60)
            ' After this test, stop1 is upload window 1's length in seconds. For example, a start
            ' of 08:00 and a stop of 06:00 give 86400 - 28800 + 21600 = 79200.
            stop1 = (tmUplStop1.Value.Hour * 3600) + tmUplStop1.Value.Minute * 60
            If stop1 > start1 Then
                stop1 = stop1 - start1
            Else
                stop1 = 86400 - start1 + stop1
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process upload order#2
            '////////////////////////////////////////////////////////////////////////////
            If numTotalUpl.Value < 2 Then
                Return True
            End If
            '//     Caculate total freq time of next channel
            startnext = (tmUplStart2.Value.Hour * 3600) + (tmUplStart2.Value.Minute * 60)

            ' A start earlier in the clock than window 1's start is counted as later the same day,
            ' past midnight, rather than as a negative offset.
            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '//     Must startnext bigger current freq time
            If startnext < stop1 Then      '' back to the end of current freq time before
                ' The start is moved to window 1's stop, on today's date with zero seconds.
                tmUplStart2.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
                ' The upload pickers are on CalendarTab, not RecordTab, so that page is shown
                ' before focusing.
                tabMain.SelectTab("CalendarTab")
                tmUplStart2.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmUplStop2.Value.Hour * 3600) + (tmUplStop2.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then     '' back to the beginning of next freq time before
                ' The stop is moved back to window 2's own start.
                tmUplStop2.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStop2.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process upload order#3
            '////////////////////////////////////////////////////////////////////////////
            If numTotalUpl.Value < 3 Then
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmUplStart3.Value.Hour * 3600) + (tmUplStart3.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext bigger current freq time
            If startnext < stopnext Then         '' back to the end of next freq time before
                ' From window 3 on, the start is compared with the previous window's stop held in
                ' stopnext, and is reset to that stop's time.
                tmUplStart3.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStart3.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmUplStop3.Value.Hour * 3600) + (tmUplStop3.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                tmUplStop3.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStop3.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process upload order#4
            '////////////////////////////////////////////////////////////////////////////
            If numTotalUpl.Value < 4 Then
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmUplStart4.Value.Hour * 3600) + (tmUplStart4.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext bigger current freq time
            If startnext < stopnext Then         '' back to the end of next freq time before
                ' Window 4's start is moved to window 3's stop.
                tmUplStart4.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStart4.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmUplStop4.Value.Hour * 3600) + (tmUplStop4.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                tmUplStop4.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStop4.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process upload order#5
            '////////////////////////////////////////////////////////////////////////////
            If numTotalUpl.Value < 5 Then
                ' A count of 4 returns here after windows 1 to 4 have passed.
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmUplStart5.Value.Hour * 3600) + (tmUplStart5.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext bigger current freq time
            If startnext < stopnext Then         '' back to the end of next freq time before
                tmUplStart5.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStart5.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmUplStop5.Value.Hour * 3600) + (tmUplStop5.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                tmUplStop5.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStop5.Focus()
                Return False
            End If

            '////////////////////////////////////////////////////////////////////////////
            '//     Process upload order#6
            '////////////////////////////////////////////////////////////////////////////
            If numTotalUpl.Value < 6 Then
                ' A count of 5 returns here, so the window 6 pickers are not read.
                Return True
            End If
            '''''///     caculate total freq time of next channel
            startnext = (tmUplStart6.Value.Hour * 3600) + (tmUplStart6.Value.Minute * 60)

            If startnext > start1 Then
                startnext = startnext - start1
            Else
                startnext = 86400 - start1 + startnext
            End If

            '''''///     Must startnext bigger current freq time
            If startnext < stopnext Then         '' back to the end of current freq time before
                ' Window 6's start is moved to window 5's stop.
                tmUplStart6.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStart6.Focus()
                Return False
            End If

            '''''///     caculate total freq time of next channel
            stopnext = (tmUplStop6.Value.Hour * 3600) + (tmUplStop6.Value.Minute * 60)

            If stopnext > start1 Then
                stopnext = stopnext - start1
            Else
                stopnext = 86400 - start1 + stopnext
            End If

            '''''///     Must stopnext bigger current freq time
            If stopnext < startnext Then         '' back to the beginning of next freq time before
                ' Window 6's stop is set to its own start time.
                tmUplStop6.Value = New DateTime(Now.Year, Now.Month, Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmUplStop6.Focus()
                Return False
            End If

        End If
        ' Reached when the mode is not Multi-Interval, or when all six upload windows are in
        ' order.
        Return True
    End Function

    ''' <summary>
    ''' Writes the form's configuration to the device and asks it to save that configuration. Before
    ''' doing so it validates the time windows, confirms with the user and handles any records
    ''' already stored. Errors before the Try block show a message and exit, and errors inside it
    ''' are reported by the single Catch.
    ''' </summary>
    Private Sub tsBtnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnWrite.Click
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)
        ' Nothing is tested before Connected, as in the read handler, so a missing channel gives a
        ' message rather than an exception.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        Dim mCmd As Byte()
        Dim responseData As Byte()
        Dim recvStr As String
        Dim recordCount As UInteger
        ' mCmd is sized here but replaced by the GetBytes results before it is sent.
        ReDim mCmd(1)

        '////////////////////////////////////////////////////////////////////////////
        '//     Check record interval
        '////////////////////////////////////////////////////////////////////////////
        If chkRecordInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
            Exit Sub
        End If

        '////////////////////////////////////////////////////////////////////////////
        '//     Check upload interval
        '////////////////////////////////////////////////////////////////////////////
        If chkUploadInterval() = False Then
            MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
            Exit Sub
        End If

        ' The confirmation comes after both checks, so the user is asked only when the window
        ' times are already in order.
        If MessageBox.Show("Do you want to write register?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        '////////////////////////////////////////////////////////////////////////////
        '//     Check exist record
        '////////////////////////////////////////////////////////////////////////////
        mCmd = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" & vbCr)
        ' The timeout is set before sending so the reply to the record-count query is awaited for
        ' this length. The save command later sets the same value.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        ' A send failure takes the channel's own error text, not mHwConfig.ErrMessage, because the
        ' message went straight to the channel.
        If mHwConfig.CurrentChannel.SendMessage(mCmd) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        ' The whole reply is decoded as ASCII and searched as text, so only the markers RNUM> and,
        ' later, SVCR>OK decide the outcome.
        responseData = mHwConfig.CurrentChannel.GetByteData
        recvStr = System.Text.Encoding.ASCII.GetString(responseData)
        ' If the reply lacks RNUM>, the record step is skipped and writing goes ahead without
        ' asking about stored records.
        If recvStr.Contains("RNUM>") = True Then
            ' The 16 characters from index 5, just after a leading RNUM>, are turned into bytes by
            ' ConvValueAsciiToByte, and the first four bytes are read as an unsigned 32-bit count.
            recordCount = BitConverter.ToUInt32(ConvValueAsciiToByte(recvStr.Substring(5, 16), 16), 0)
            ' A count of zero needs no save or clear, so writing proceeds directly.
            If recordCount > 0 Then
                Dim result As DialogResult
                result = MessageBox.Show("There are some records in this module." & vbCr &
                                             "They will be cleared before writing the new config." & vbCr &
                                             "Would you like to save these records?" & vbCr &
                                             "If you click YES, they will be saved and write config." & vbCr &
                                             "If you click NO, they will be cleared and write config." & vbCr &
                                             "If you want to do nothing, click CANCEL.", mSystem.Model_Name, MessageBoxButtons.YesNoCancel)
                ' Cancel ends the click before anything has been written to the device.
                If result = Windows.Forms.DialogResult.Cancel Then Return
                If result = Windows.Forms.DialogResult.Yes Then
                    ' Save_File returns a status string, not a Boolean. Only a string containing
                    ' Successfully lets writing continue.
                    recvStr = Save_File(CInt(recordCount))
                    If recvStr.Contains("Successfully") = False Then
                        MessageBox.Show("Save records is error.")
                        Exit Sub
                    End If
                ElseIf Clear_Record() = False Then
                    MessageBox.Show("Clear records error", mSystem.Model_Name)
                    Exit Sub
                End If
            End If
        End If

        '////////////////////////////////////////////////////////////////////////////
        '//     Write config data
        '////////////////////////////////////////////////////////////////////////////
        Try
            progressBar.Visible = True
            progressBar.Value = 0
            ' The connection is tested again here because the dialogs and the save or clear above
            ' may have run for a while. A disconnect is now raised as an exception so Finally
            ' hides the bar.
            If mHwConfig.CurrentChannel Is Nothing Then Throw New Exception("USB Port is disconnected")
            If mHwConfig.CurrentChannel.Connected = False Then Throw New Exception("USB Port is disconnected")
            progressBar.Step = 4
            progressBar.PerformStep()
            '//     Update data from object created
            SetToNonBindingData()
            ' SetToNonBindingData runs before UpdateRegData, so values from unbound controls are
            ' in the objects before register data is built from them. All of this comes before the
            ' first write step.
            mHwConfig.UpdateRegData()
            ' Four write steps run in this order: network, digital, analog and calendar. The first
            ' one that returns False stops the rest and its ErrMessage is shown.
            If mHwConfig.DoRegProg("WriteNetwork", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("WriteDigital", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("WriteAnalog", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If mHwConfig.DoRegProg("WriteCalendar", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            '//////////////////////////////////////
            '//     Save config
            '//////////////////////////////////////
            mCmd = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' The save command is sent only after all four write steps have succeeded.
            If mHwConfig.CurrentChannel.SendMessage(mCmd) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            ' Step is still 16 here, so the bar adds 4, 20, 16, 20, 16 and 16 for a total of 92
            ' before being set to Maximum.
            progressBar.PerformStep()

            responseData = mHwConfig.CurrentChannel.GetByteData
            recvStr = System.Text.Encoding.ASCII.GetString(responseData)
            ' Only a reply containing SVCR>OK counts as success. Anything else, including an empty
            ' reply, is reported as Save config fail.
            If recvStr.Contains("SVCR>OK") = False Then
                Throw New Exception("Save config fail")
            End If
            ' The bar is filled just before the success message, and Finally hides it once the
            ' message box is closed.
            progressBar.Value = progressBar.Maximum
            MessageBox.Show("Save Config OK", mSystem.Model_Name)
        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            ' Runs after success or after any caught failure, so the bar is hidden in both cases.
            progressBar.Visible = False
        End Try
    End Sub

End Class
