' Drives the recording-schedule controls and the register read on this form. The numTotalRec
' handler enables one row of start/stop time pickers and interval/average combo boxes per
' recording slot, then redraws the schedule picture. The read button pulls six register groups
' through mHwConfig, refreshes the form's data and redraws the same picture. chkRecordInterval
' checks that, in multi-interval mode, the enabled slots follow one another around a 24-hour clock
' measured from slot 1's start. txtTableName's handler keeps lbTableName showing either the typed
' name or a default built from model and serial number.
Imports ClientObj.MyModule
Imports MELVANEX
Imports MELVANEX.MyModule

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Slot 1's controls are enabled on every call. Each branch then enables the controls of slots
    ''' 2 to N and disables the rest, where N is numTotalRec's value. For a value outside 1 to 6, no
    ''' branch runs and slots 2 to 6 keep their previous state. The picture is redrawn at the end,
    ''' whatever the value.
    ''' </summary>
    Private Sub numTotalRec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTotalRec.ValueChanged
        lbRec1.Enabled = True
        tmRecStart1.Enabled = True
        tmRecStop1.Enabled = True
        cmbRecItv1.Enabled = True
        cmbRecAvg1.Enabled = True

        ' Example: a value of 3 enables the label, start, stop, interval and average controls of
        ' slots 2 and 3, and disables those of slots 4 to 6.
        If numTotalRec.Value = 1 Then

            lbRec2.Enabled = False
            lbRec3.Enabled = False
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = False
            tmRecStart3.Enabled = False
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = False
            tmRecStop3.Enabled = False
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = False
            cmbRecItv3.Enabled = False
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = False
            cmbRecAvg3.Enabled = False
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False

        ElseIf numTotalRec.Value = 2 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = False
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False


            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = False
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = False
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = False
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = False
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False

        ElseIf numTotalRec.Value = 3 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = False
            lbRec5.Enabled = False
            lbRec6.Enabled = False


            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = False
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = False
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = False
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = False
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False


        ElseIf numTotalRec.Value = 4 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = False
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = False
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = False
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = False
            cmbRecItv6.Enabled = False


            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = False
            cmbRecAvg6.Enabled = False


        ElseIf numTotalRec.Value = 5 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = True
            lbRec6.Enabled = False

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = True
            tmRecStart6.Enabled = False

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = True
            tmRecStop6.Enabled = False

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = True
            cmbRecItv6.Enabled = False

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = True
            cmbRecAvg6.Enabled = False
        ElseIf numTotalRec.Value = 6 Then

            lbRec2.Enabled = True
            lbRec3.Enabled = True
            lbRec4.Enabled = True
            lbRec5.Enabled = True
            lbRec6.Enabled = True

            tmRecStart2.Enabled = True
            tmRecStart3.Enabled = True
            tmRecStart4.Enabled = True
            tmRecStart5.Enabled = True
            tmRecStart6.Enabled = True

            tmRecStop2.Enabled = True
            tmRecStop3.Enabled = True
            tmRecStop4.Enabled = True
            tmRecStop5.Enabled = True
            tmRecStop6.Enabled = True

            cmbRecItv2.Enabled = True
            cmbRecItv3.Enabled = True
            cmbRecItv4.Enabled = True
            cmbRecItv5.Enabled = True
            cmbRecItv6.Enabled = True

            cmbRecAvg2.Enabled = True
            cmbRecAvg3.Enabled = True
            cmbRecAvg4.Enabled = True
            cmbRecAvg5.Enabled = True
            cmbRecAvg6.Enabled = True
        End If


        ' A fresh bitmap the size of picBoxRec is handed first to drawTableRec and then to
        ' brushItvRec. tsBtnRead_Click repeats the same pair in the same order after a successful
        ' read.
        Dim bm As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bm)
        brushItvRec(bm)

    End Sub

    ''' <summary>
    ''' An empty box falls back to a default name built from the device model and serial number.
    ''' Only the CL29 and CL32 models have a default; for any other model the label keeps whatever
    ''' text it had.
    ''' </summary>
    Private Sub txtTableName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTableName.TextChanged
        If txtTableName.Text = "" Then
            If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                lbTableName.Text = "wsv_log_CL29_" & BscSystemInfo.DataSource.Serial_Number
            ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                lbTableName.Text = "wsv_log_CL32_" & BscSystemInfo.DataSource.Serial_Number
            End If
        Else
            lbTableName.Text = txtTableName.Text
        End If
    End Sub

    ''' <summary>
    ''' CurrentChannel is tested for Nothing before Connected is read, so a missing channel cannot
    ''' cause a null dereference. Answering No to the confirmation leaves everything untouched.
    ''' </summary>
    Private Sub tsBtnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRead.Click


        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
        ElseIf Not (mHwConfig.CurrentChannel.Connected) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
        ElseIf MessageBox.Show("Do you want to read register?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
        Else
            Try
                progressBar.Visible = True
                progressBar.Value = 0
                ' PerformStep runs before each read, so the bar advances ahead of the work it
                ' stands for. Steps of 4, 4, 20, 8, 16, 8 and 16 reach 76 before Value is forced
                ' to Maximum. PerformStep stops at Maximum, so a smaller Maximum simply fills
                ' sooner.
                progressBar.Step = 4
                'system,network,digital,analog,calendar,calibrate

                progressBar.PerformStep()
                ' Each DoRegProg call returns False on failure, and mHwConfig.ErrMessage becomes
                ' the exception text shown in the Catch. The first failure skips all later reads,
                ' the data update and the redraw.
                If Not (mHwConfig.DoRegProg("ReadSystem", "")) Then Throw New Exception(mHwConfig.ErrMessage)
                progressBar.PerformStep()
                If Not (mHwConfig.DoRegProg("ReadNetwork", "")) Then Throw New Exception(mHwConfig.ErrMessage)

                progressBar.Step = 20
                progressBar.PerformStep()
                If Not (mHwConfig.DoRegProg("ReadDigital", "")) Then Throw New Exception(mHwConfig.ErrMessage)
                progressBar.Step = 8
                progressBar.PerformStep()
                If Not (mHwConfig.DoRegProg("ReadAnalog", "")) Then Throw New Exception(mHwConfig.ErrMessage)
                progressBar.Step = 16
                progressBar.PerformStep()
                If Not (mHwConfig.DoRegProg("ReadCalendar", "")) Then Throw New Exception(mHwConfig.ErrMessage)
                progressBar.Step = 8
                progressBar.PerformStep()
                If Not (mHwConfig.DoRegProg("ReadCalibrate", "")) Then Throw New Exception(mHwConfig.ErrMessage)

                progressBar.Step = 16
                progressBar.PerformStep()

                ' These three calls run only after all six reads have succeeded, and in this
                ' order: UpdateObjectData comes before the bindings are refreshed and before the
                ' non-bound fields are collected.
                mHwConfig.UpdateObjectData()

                RefreshAllBindingSource()

                GetFromNonBindingData()

                ' Fills the bar to its end, since the step total may fall short of Maximum.
                progressBar.Value = progressBar.Maximum

                Dim bm As New Bitmap(picBoxRec.Width, picBoxRec.Height)
                drawTableRec(bm)
                brushItvRec(bm)

                MessageBox.Show("Read config completely", "Utility")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Utility")
            Finally
                ' Hides the bar after both success and failure, including when a read throws.
                progressBar.Visible = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True at once unless RecordMode shows "Multi-Interval". Otherwise every time is
    ''' turned into seconds since midnight, ignoring seconds, and then into an offset after slot 1's
    ''' start v. A time later than v becomes t - v; any other time wraps past midnight as 86400 - v
    ''' + t. The enabled slots must then have non-decreasing offsets in the order stop1, start2,
    ''' stop2, start3 and so on. On the first break, the picker is reset to the time it must not
    ''' precede, the CalendarTab is selected, the picker gets focus and the function returns False.
    ''' Example: start1 22:00 (79200), stop1 02:00 (7200) and start2 01:00 (3600) give i = 14400 and
    ''' t1 = 10800. Because 10800 &lt; 14400, start2 is reset to 02:00.
    ''' </summary>
    Private Function chkRecordInterval() As Boolean
        If RecordMode.Text <> "Multi-Interval" Then
            Return True
        End If
        Dim v As Integer = 0
        Dim i As Integer = 0
        Dim t1 As Integer = 0
        Dim v1 As Integer = 0

        ' v is the baseline for every offset below; it is never changed afterwards.
        v = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60

        i = tmRecStop1.Value.Hour * 3600 + tmRecStop1.Value.Minute * 60

        ' A stop equal to slot 1's start takes the Else branch and becomes a full day, 86400
        ' seconds.
        If i > v Then
            i = i - v
        Else
            i = (86400 - v) + i
        End If

        ' With only one slot, slot 1's stop is converted but compared with nothing, so the result
        ' is True.
        If numTotalRec.Value >= 2 Then

            t1 = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60

            If t1 > v Then
                t1 = t1 - v
            Else
                t1 = (86400 - v) + t1
            End If

            ' Equal offsets pass; only a start strictly earlier than the previous stop fails. The
            ' replacement value uses today's date with stop1's hour and minute and zero seconds.
            If t1 < i Then
                tmRecStart2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmRecStart2.Focus()
                Return False
            End If
        Else
            Return True
        End If

        ' v1 is reused for each slot's stop offset, and t1 holds the current slot's start offset,
        ' so every check compares neighbouring values only.
        v1 = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
        If v1 > v Then
            v1 = v1 - v
        Else
            v1 = (86400 - v) + v1
        End If

        ' A stop earlier than its own start is reset to that start's hour and minute. A stop equal
        ' to its start passes.
        If v1 < t1 Then
            tmRecStop2.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmRecStop2.Focus()
            Return False
        End If

        ' Slots 3 to 6 repeat the same pattern. Start k is compared with stop k-1, still held in
        ' v1, and stop k is compared with start k, held in t1. Each Else returns True once the
        ' last enabled slot has been checked.
        If numTotalRec.Value >= 3 Then

            t1 = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60

            If t1 > v Then
                t1 = t1 - v
            Else
                t1 = (86400 - v) + t1
            End If

            If t1 < v1 Then
                tmRecStart3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmRecStart3.Focus()
                Return False
            End If
        Else
            Return True
        End If

        ' Slot 3's stop offset replaces slot 2's in v1, after slot 3's start has already been
        ' checked against it.
        v1 = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60

        If v1 > v Then
            v1 = v1 - v
        Else
            v1 = (86400 - v) + v1
        End If

        If v1 < t1 Then
            tmRecStop3.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmRecStop3.Focus()
            Return False
        End If

        If numTotalRec.Value >= 4 Then

            t1 = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60

            If t1 > v Then
                t1 = t1 - v
            Else
                t1 = (86400 - v) + t1
            End If

            If t1 < v1 Then
                tmRecStart4.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmRecStart4.Focus()
                Return False
            End If
        Else
            Return True
        End If

        ' Same stop check for slot 4; this runs only when numTotalRec is at least 4.
        v1 = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
        If v1 > v Then
            v1 = v1 - v
        Else
            v1 = (86400 - v) + v1
        End If

        If v1 < t1 Then
            tmRecStop4.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmRecStop4.Focus()
            Return False
        End If

        If numTotalRec.Value >= 5 Then

            t1 = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60

            If t1 > v Then
                t1 = t1 - v
            Else
                t1 = (86400 - v) + t1
            End If

            If t1 < v1 Then
                tmRecStart5.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmRecStart5.Focus()
                Return False
            End If
        Else
            Return True
        End If

        ' Same stop check for slot 5; the earlier Else branches return before this point for four
        ' or fewer slots.
        v1 = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60

        If v1 > v Then
            v1 = v1 - v
        Else
            v1 = (86400 - v) + v1
        End If

        If v1 < t1 Then
            tmRecStop5.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmRecStop5.Focus()
            Return False
        End If

        If numTotalRec.Value >= 6 Then

            t1 = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60

            If t1 > v Then
                t1 = t1 - v
            Else
                t1 = (86400 - v) + t1
            End If

            If t1 < v1 Then
                tmRecStart6.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
                tabMain.SelectTab("CalendarTab")
                tmRecStart6.Focus()
                Return False
            End If
        Else
            Return True
        End If

        ' Slot 6's stop is the last value checked. No slot follows it, so it is never compared
        ' with slot 1's start and only has to stay within the offset range.
        v1 = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60

        If v1 > v Then
            v1 = v1 - v
        Else
            v1 = (86400 - v) + v1
        End If

        If v1 < t1 Then
            tmRecStop6.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmRecStop6.Focus()
            Return False
        End If

        ' Reached only when all six slots are enabled and every offset is in order.
        Return True

    End Function

End Class
