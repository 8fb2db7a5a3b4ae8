' Checks the multi-interval recording and upload schedules on the main form when certain time
' pickers are validated, and handles the Help and About menu items. Each check turns hour and
' minute into seconds of the day. It then rebases both times so the first interval's start
' (tmRecStart1 or tmUplStart1) is zero, with times at or before it wrapped past midnight, and
' compares the pair. An out-of-order time gets a message box and is reset to its neighbour's hour
' and minute. The recording checks then redraw the schedule picture, and Help and About pick their
' file or label from the model name in BscSystemInfo.
Imports System.IO
Imports GARVEFEN.RCMGR.CmdLib
Imports GARVEFEN.RCMGR.RCUtils
Imports GARVEFEN.RCMGR
Imports MELVANEX.Date_Time
Imports MELVANEX.File_Operations

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Extern Class-Object"
#If False Then ' A repeat of the CL29 property that 003's MainForm.vb holds in full, which is built.
    Public Property CL29 As CL29
#End If
#End Region

#Region "Form control"
    ''' <summary>
    ''' Keeps the stop of recording interval 3 from falling before that interval's start on the
    ''' one-day timeline that begins at tmRecStart1. It runs only in Multi-Interval record mode.
    ''' </summary>
    Private Sub tmRecStop3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop3.Validated
        If RecordMode.Text = "Multi-Interval" Then
            ' Interval 3 is checked only when numTotalRec counts at least three intervals. Below
            ' that the handler returns without checking or redrawing.
            If numTotalRec.Value < 3 Then Return

            Dim bmp As Bitmap
            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            ' baseSeconds starts at zero, so the += below acts as a plain assignment.
            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            ' Seconds of the day from hour and minute only; the picker's seconds are ignored. For
            ' example, 22:30 gives 22*3600 + 30*60 = 81000.
            baseSeconds += tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            vStartTime = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60

            ' Rebases onto the timeline starting at tmRecStart1. With a base of 22:00 (79200), a
            ' start of 23:00 (82800) becomes 3600.
            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                ' A time at or before the base counts as the next day. With base 22:00, a start of
                ' 01:00 (3600) becomes 86400 - 79200 + 3600 = 10800. A time exactly equal to the
                ' base maps to 86400, the end of the day, not to 0.
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60

            ' The stop is rebased the same way, so a 23:00 to 01:00 interval with base 22:00
            ' compares 3600 against 10800 and is accepted.
            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' The comparison is strict, so a stop equal to its start is accepted.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                ' Snaps the stop to the start's hour and minute, with today's date and zero
                ' seconds. After this the pair is equal and passes the rule above.
                tmRecStop3.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmRecStart3.Value.Hour, _
                                                tmRecStart3.Value.Minute, 0)
            End If

            ' The redraw runs whether or not a reset happened, so the picture uses the corrected
            ' value. A fresh bitmap sized to picBoxRec goes to drawTableRec and then brushItvRec,
            ' in that order.
            bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmp)
            brushItvRec(bmp)
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for recording interval 4, measured from tmRecStart1.
    ''' </summary>
    Private Sub tmRecStop4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop4.Validated
        If RecordMode.Text = "Multi-Interval" Then
            ' Applies only when at least four recording intervals are counted.
            If numTotalRec.Value < 4 Then Return

            Dim bmp As Bitmap
            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            vStartTime = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60

            ' With base 08:00 (28800) and a start of 14:00 (50400), the start becomes 21600.
            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' Continuing that example, a stop of 12:00 becomes 14400. That is less than 21600, so
            ' the message shows and the stop is reset to 14:00.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop4.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmRecStart4.Value.Hour, _
                                                tmRecStart4.Value.Minute, 0)
            End If

            ' Redraws the recording schedule picture from the current picker values.
            bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmp)
            brushItvRec(bmp)
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for recording interval 5.
    ''' </summary>
    Private Sub tmRecStop5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop5.Validated
        If RecordMode.Text = "Multi-Interval" Then
            ' Applies only when at least five recording intervals are counted.
            If numTotalRec.Value < 5 Then Return

            Dim bmp As Bitmap
            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            vStartTime = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' A stop earlier on the clock than tmRecStart1 lands late in the rebased day, so it
            ' usually passes. With base 08:00, start 09:00 and stop 07:00, the check compares 3600
            ' against 82800.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop5.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmRecStart5.Value.Hour, _
                                                tmRecStart5.Value.Minute, 0)
            End If

            ' Redraw order is table first, then intervals, on the same bitmap.
            bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmp)
            brushItvRec(bmp)
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for recording interval 6.
    ''' </summary>
    Private Sub tmRecStop6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRecStop6.Validated
        If RecordMode.Text = "Multi-Interval" Then
            ' Applies only when all six recording intervals are counted.
            If numTotalRec.Value < 6 Then Return

            Dim bmp As Bitmap
            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            vStartTime = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' Rejects a stop that comes before the start on the rebased timeline. Equal times
            ' pass.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop6.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmRecStart6.Value.Hour, _
                                                tmRecStart6.Value.Minute, 0)
            End If

            ' Redraws the recording schedule picture after the check.
            bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(bmp)
            brushItvRec(bmp)
        End If
    End Sub

    ''' <summary>
    ''' Keeps upload interval 2 from starting before upload interval 1 stops, measured on the
    ''' timeline that begins at tmUplStart1. This makes the intervals follow one another in order
    ''' within one day.
    ''' </summary>
    Private Sub tmUplStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart2.Validated
        If UploadMode.Text = "Multi-Interval" Then
            ' Applies only when at least two upload intervals are counted.
            If numTotalUpl.Value < 2 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            ' The previous interval's stop is rebased first, using the same wrap rule as the start
            ' below.
            vStopTime = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            vStartTime = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            ' With base 09:00 (32400), a stop1 of 10:00 gives 3600 and a start2 of 09:30 gives
            ' 1800. Since 1800 < 3600, the start is rejected. Equal values pass, so adjacent
            ' intervals may touch.
            If (vStartTime < vStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                ' Snaps the start to the previous interval's stop time, today's date, zero
                ' seconds. Unlike the recording checks, the upload handlers redraw nothing.
                tmUplStart2.Value = New DateTime(DateTime.Now.Year, _
                                                 DateTime.Now.Month, _
                                                 DateTime.Now.Day, _
                                                 tmUplStop1.Value.Hour, _
                                                 tmUplStop1.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same start-after-previous-stop rule for upload interval 3 against interval 2's stop.
    ''' </summary>
    Private Sub tmUplStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart3.Validated
        If UploadMode.Text = "Multi-Interval" Then
            ' Applies only when at least three upload intervals are counted.
            If numTotalUpl.Value < 3 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStopTime = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            vStartTime = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            ' The start of interval 3 must not come before the rebased stop of interval 2.
            If (vStartTime < vStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart3.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStop2.Value.Hour, _
                                                tmUplStop2.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same start-after-previous-stop rule for upload interval 4 against interval 3's stop.
    ''' </summary>
    Private Sub tmUplStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart4.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 4 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStopTime = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            vStartTime = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            ' On failure the start of interval 4 is moved to interval 3's stop.
            If (vStartTime < vStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart4.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStop3.Value.Hour, _
                                                tmUplStop3.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same start-after-previous-stop rule for upload interval 5 against interval 4's stop.
    ''' </summary>
    Private Sub tmUplStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart5.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 5 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStopTime = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            vStartTime = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            ' On failure the start of interval 5 is moved to interval 4's stop.
            If (vStartTime < vStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart5.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStop4.Value.Hour, _
                                                tmUplStop4.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same start-after-previous-stop rule for upload interval 6 against interval 5's stop.
    ''' </summary>
    Private Sub tmUplStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart6.Validated
        If UploadMode.Text = "Multi-Interval" Then
            ' Applies only when all six upload intervals are counted.
            If numTotalUpl.Value < 6 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStopTime = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            vStartTime = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            If (vStartTime < vStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart6.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStop5.Value.Hour, _
                                                tmUplStop5.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the stop of upload interval 2 from falling before its own start, measured from
    ''' tmUplStart1. No picture is redrawn here.
    ''' </summary>
    Private Sub tmUplStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop2.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 2 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStartTime = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60

            ' With base 09:00 (32400) and a start2 of 10:00 (3600), a stop2 of 08:00 wraps to
            ' 86400 - 32400 + 28800 = 82800. That passes as a stop late in the same rebased day.
            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' Rejects a stop before its start. Equal times are accepted.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                ' Resets the stop to the start's hour and minute on today's date.
                tmUplStop2.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStart2.Value.Hour, _
                                                tmUplStart2.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for upload interval 3.
    ''' </summary>
    Private Sub tmUplStop3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop3.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 3 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStartTime = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop3.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStart3.Value.Hour, _
                                                tmUplStart3.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for upload interval 4.
    ''' </summary>
    Private Sub tmUplStop4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop4.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 4 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStartTime = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop4.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStart4.Value.Hour, _
                                                tmUplStart4.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for upload interval 5.
    ''' </summary>
    Private Sub tmUplStop5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop5.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 5 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStartTime = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop5.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStart5.Value.Hour, _
                                                tmUplStart5.Value.Minute, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stop-after-start rule for upload interval 6. It applies only when six upload intervals
    ''' are counted.
    ''' </summary>
    Private Sub tmUplStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop6.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value < 6 Then Return

            Dim baseSeconds As Integer
            Dim vStartTime As Integer
            Dim vStopTime As Integer

            baseSeconds = 0
            vStartTime = 0
            vStopTime = 0

            baseSeconds += tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            vStartTime = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60

            If (vStartTime > baseSeconds) Then
                vStartTime -= baseSeconds
            Else
                vStartTime = (24 * 3600) - baseSeconds + vStartTime
            End If

            vStopTime = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60

            If (vStopTime > baseSeconds) Then
                vStopTime -= baseSeconds
            Else
                vStopTime = (24 * 3600) - baseSeconds + vStopTime
            End If

            ' Equal start and stop pass; only a stop strictly before the start is reset.
            If (vStopTime < vStartTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop6.Value = New DateTime(DateTime.Now.Year, _
                                                DateTime.Now.Month, _
                                                DateTime.Now.Day, _
                                                tmUplStart6.Value.Hour, _
                                                tmUplStart6.Value.Minute, 0)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sets the form's mClientCnt counter back to zero.
    ''' </summary>
    Private Sub clearInstanceNumber()
        mClientCnt = 0
    End Sub

#Region "Help/About"
    ''' <summary>
    ''' Shared, so it can be called without a form instance. It returns the folder holding the
    ''' executing assembly's file, taken from its Location.
    ''' </summary>
    Public Shared Function GetAppPath() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Shows the About dialog modally without setting its model label. Compare mnAbout_Click, which
    ''' does set it.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim abf As New AboutForm
        abf.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the model's help PDF from a Help folder under the application directory. The file name
    ''' is stored in InitialFileHelp first, so that field keeps the last chosen name.
    ''' </summary>
    Private Sub mnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnHelp.Click
        Try
            Dim helpProcess As New Process()
            ' Only the CL29 and CL32 model names set a file name. For any other name Start has no
            ' file to launch and throws, and the catch below shows no message for that name
            ' either.
            If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                InitialFileHelp = "CL29 Utility.pdf"
                helpProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\CL29\Help\" & InitialFileHelp
            ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                InitialFileHelp = "CL32 Utility.pdf"
                helpProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\CL32\Help\" & InitialFileHelp
            End If
            ' Starting the process can fail, for example when the PDF is missing. Any such
            ' exception goes to the catch.
            helpProcess.Start()
        Catch ex As Exception
            ' The error title names the model, so the message box is chosen by the same model test
            ' as above.
            If BscSystemInfo.DataSource.Model_Name = "CL29" Then
                MessageBox.Show("Can't open Help File.", "CL29 - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
                MessageBox.Show("Can't open Help File.", "CL32 - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the About dialog modally with its model label set from BscSystemInfo.
    ''' </summary>
    Private Sub mnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        Dim abf As New AboutForm
        ' For model names other than CL29 and CL32, the label keeps whatever text AboutForm gives
        ' it.
        If BscSystemInfo.DataSource.Model_Name = "CL29" Then
            abf.lbModelName.Text = "CL29"
        ElseIf BscSystemInfo.DataSource.Model_Name = "CL32" Then
            abf.lbModelName.Text = "CL32"
        End If
        abf.ShowDialog()
    End Sub
#End Region

End Class
