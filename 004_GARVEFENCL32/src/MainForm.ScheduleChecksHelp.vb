' Checks the times a user enters for a multi-interval record or upload schedule, and handles the
' help, about and register-read menu commands. Each Validated handler turns its own picker and one
' neighbour picker into seconds since midnight. It then shifts both values so they count forward
' from the first start picker, wrapping past midnight. If the edited time falls before its
' neighbour, the handler shows a message and copies the neighbour's hour and minute into the
' edited picker. Start handlers compare against the previous interval's stop and stop handlers
' against the same interval's start, which keeps every interval in order within one 24-hour cycle
' measured from the first start. Record handlers then redraw the record schedule picture, and the
' register read pulls every register group from the device before refreshing bindings and that
' picture.
Imports GARVEFEN.MELVANEX
Imports Cl29Tst
Imports System.IO


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#If False Then ' Repeats of the field and the CL32 property in MainForm.Binding.vb, which are built.
    Private Property mHwConfig As CL32
    Public Property CL32 As CL32
#End If

    ''' <summary>
    ''' Keeps the fifth record start at or after the fourth record stop, with both measured from the
    ''' first record start. It runs only in "Multi-Interval" mode when at least five intervals are
    ''' set, so pickers for unused intervals are never checked or reset.
    ''' </summary>
    Private Sub tmRecStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart5.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 5) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime5 As Integer = 0
            ' Only Hour and Minute are used, so seconds are dropped: 08:00:45 and 08:00:00 both
            ' give 28800.
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
            ' This turns the stop into an offset from start1. With start1 22:00 = 79200 and stop4
            ' 01:00 = 3600, 3600 is not greater, so the Else gives (86400 - 79200) + 3600 = 10800,
            ' three hours after start1. A value equal to start1 also takes the Else and becomes
            ' 86400, a full day later rather than zero.
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime5 = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
            ' The same shift is applied to start5. With start1 at 22:00, a start5 of 00:30 = 1800
            ' becomes 7200 + 1800 = 9000.
            If (tmpStartTime5 > tmpStartTime) Then
                tmpStartTime5 = tmpStartTime5 - tmpStartTime
            Else
                tmpStartTime5 = (86400 - tmpStartTime) + tmpStartTime5
            End If

            ' With the numbers above, 9000 < 10800, so the message shows and start5 is reset.
            ' Equal offsets pass, so an interval may begin exactly where the previous one stopped.
            If (tmpStartTime5 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                ' The replacement uses today's date with zero seconds, and only its hour and
                ' minute matter to these checks. Because start5 now equals stop4, the same test
                ' passes the next time validation runs.
                tmRecStart5.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            End If
            ' A new bitmap the size of picBoxRec is built on every pass and given first to
            ' drawTableRec and then to brushItvRec. The picture is therefore redrawn whether or
            ' not the time was corrected.
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' This is the same check one slot later: the sixth record start against the fifth record stop.
    ''' It runs only when six intervals are in use.
    ''' </summary>
    Private Sub tmRecStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStart6.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 6) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime6 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            ' Example: start1 06:00 = 21600, stop5 20:00 = 72000, which gives an offset of 50400.
            ' A start6 of 19:00 = 68400 gives 46800.
            tmpStartTime6 = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
            If (tmpStartTime6 > tmpStartTime) Then
                tmpStartTime6 = tmpStartTime6 - tmpStartTime
            Else
                tmpStartTime6 = (86400 - tmpStartTime) + tmpStartTime6
            End If

            ' In the example, 46800 < 50400, so start6 is pulled forward to 20:00. A start6 of
            ' 05:00 instead wraps to 82800 and passes, because it reads as late in the same cycle.
            If (tmpStartTime6 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStart6.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the second record stop at or after the second record start, with both measured from
    ''' start1. The value named tmpStopTime here holds the offset of tmRecStart2, not a stop.
    ''' </summary>
    Private Sub tmRecStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop2.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 2) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime2 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            ' Example: start1 06:00 = 21600 and start2 12:00 = 43200 give an offset of 21600. A
            ' stop2 of 11:00 = 39600 gives 18000.
            tmpStopTime2 = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
            If (tmpStopTime2 > tmpStartTime) Then
                tmpStopTime2 = tmpStopTime2 - tmpStartTime
            Else
                tmpStopTime2 = (86400 - tmpStartTime) + tmpStopTime2
            End If

            ' 18000 < 21600, so stop2 is set back to 12:00, which makes the interval zero length.
            ' A stop2 of 05:00 would wrap to 82800 and be accepted as a stop almost a day after
            ' start1.
            If (tmpStopTime2 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop2.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            ' The picture is redrawn after any correction, so the shown schedule matches the
            ' pickers.
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' This is the same start-versus-stop check for the third record interval, and it runs only
    ''' when three or more intervals are set.
    ''' </summary>
    Private Sub tmRecStop3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop3.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 3) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime3 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime3 = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60
            If (tmpStopTime3 > tmpStartTime) Then
                tmpStopTime3 = tmpStopTime3 - tmpStartTime
            Else
                tmpStopTime3 = (86400 - tmpStartTime) + tmpStopTime3
            End If

            ' The test passes when stop3 is later than start3 within the cycle from start1, or
            ' equal to it.
            If (tmpStopTime3 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop3.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' Fourth record interval: tmRecStop4 must not come before tmRecStart4 within the cycle that
    ''' begins at start1.
    ''' </summary>
    Private Sub tmRecStop4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop4.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 4) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime4 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime4 = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
            If (tmpStopTime4 > tmpStartTime) Then
                tmpStopTime4 = tmpStopTime4 - tmpStartTime
            Else
                tmpStopTime4 = (86400 - tmpStartTime) + tmpStopTime4
            End If

            ' A failing stop is copied from tmRecStart4's hour and minute, never from the old stop
            ' value.
            If (tmpStopTime4 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop4.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' Fifth record interval: tmRecStop5 is checked against tmRecStart5 and needs numTotalRec of at
    ''' least 5.
    ''' </summary>
    Private Sub tmRecStop5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop5.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 5) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime5 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime5 = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60
            If (tmpStopTime5 > tmpStartTime) Then
                tmpStopTime5 = tmpStopTime5 - tmpStartTime
            Else
                tmpStopTime5 = (86400 - tmpStartTime) + tmpStopTime5
            End If

            ' Both sides share the start1 reference, so a stop that wraps past midnight is
            ' accepted as long as it stays before start1 again.
            If (tmpStopTime5 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop5.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
    ''' <summary>
    ''' Sixth record interval: tmRecStop6 is checked against tmRecStart6, and only when numTotalRec
    ''' reaches 6.
    ''' </summary>
    Private Sub tmRecStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop6.Validated
        If (RecordMode.Text = "Multi-Interval" AndAlso numTotalRec.Value >= 6) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime6 As Integer = 0
            tmpStartTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
            tmpStopTime = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime6 = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60
            If (tmpStopTime6 > tmpStartTime) Then
                tmpStopTime6 = tmpStopTime6 - tmpStartTime
            Else
                tmpStopTime6 = (86400 - tmpStartTime) + tmpStopTime6
            End If

            ' On failure, stop6 is set to start6's time, and then the picture is rebuilt below.
            If (tmpStopTime6 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmRecStop6.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
            End If
            Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
            drawTableRec(bitmapPicBoxRec)
            brushItvRec(bitmapPicBoxRec)
        End If
    End Sub
#Region "tmUplStart"
    ''' <summary>
    ''' This is the upload counterpart of the record start check. It uses the tmUpl pickers,
    ''' UploadMode and numTotalUpl, and it does not redraw any picture. The second upload start must
    ''' not fall before the first upload stop.
    ''' </summary>
    Private Sub tmUplStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart2.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 2) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime2 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            ' Example: start1 23:00 = 82800 and stop1 02:00 = 7200. Since 7200 is not greater, the
            ' offset is (86400 - 82800) + 7200 = 10800.
            tmpStopTime = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime2 = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
            If (tmpStartTime2 > tmpStartTime) Then
                tmpStartTime2 = tmpStartTime2 - tmpStartTime
            Else
                tmpStartTime2 = (86400 - tmpStartTime) + tmpStartTime2
            End If

            ' A start2 of 01:00 = 3600 gives 3600 + 3600 = 7200, which is below 10800, so start2
            ' is reset to 02:00.
            If (tmpStartTime2 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart2.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Third upload start against the second upload stop, run only when three or more upload
    ''' intervals are set.
    ''' </summary>
    Private Sub tmUplStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart3.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 3) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime3 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime3 = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
            If (tmpStartTime3 > tmpStartTime) Then
                tmpStartTime3 = tmpStartTime3 - tmpStartTime
            Else
                tmpStartTime3 = (86400 - tmpStartTime) + tmpStartTime3
            End If

            ' An equal offset passes, so back-to-back upload intervals are allowed.
            If (tmpStartTime3 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart3.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fourth upload start against the third upload stop, with at least four upload intervals.
    ''' </summary>
    Private Sub tmUplStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart4.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 4) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime4 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime4 = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
            If (tmpStartTime4 > tmpStartTime) Then
                tmpStartTime4 = tmpStartTime4 - tmpStartTime
            Else
                tmpStartTime4 = (86400 - tmpStartTime) + tmpStartTime4
            End If

            ' A failing start4 is replaced by stop3's hour and minute on today's date.
            If (tmpStartTime4 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart4.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fifth upload start against the fourth upload stop, with at least five upload intervals.
    ''' </summary>
    Private Sub tmUplStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart5.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 5) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime5 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime5 = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
            If (tmpStartTime5 > tmpStartTime) Then
                tmpStartTime5 = tmpStartTime5 - tmpStartTime
            Else
                tmpStartTime5 = (86400 - tmpStartTime) + tmpStartTime5
            End If

            ' The comparison uses offsets from tmUplStart1, so times after midnight count as later
            ' than evening times when start1 is in the evening.
            If (tmpStartTime5 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart5.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sixth upload start against the fifth upload stop, used only when six upload intervals are
    ''' set.
    ''' </summary>
    Private Sub tmUplStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart6.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 6) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStartTime6 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStartTime6 = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
            If (tmpStartTime6 > tmpStartTime) Then
                tmpStartTime6 = tmpStartTime6 - tmpStartTime
            Else
                tmpStartTime6 = (86400 - tmpStartTime) + tmpStartTime6
            End If

            ' As in the other upload handlers, a failed check only resets the picker; nothing is
            ' redrawn.
            If (tmpStartTime6 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStart6.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
            End If
        End If
    End Sub
#End Region
#Region "tmUplStop"
    ''' <summary>
    ''' Keeps the second upload stop at or after the second upload start. tmpStopTime here holds the
    ''' offset of tmUplStart2.
    ''' </summary>
    Private Sub tmUplStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop2.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 2) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime2 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            ' Example: start1 08:00 = 28800 and start2 09:30 = 34200 give an offset of 5400. A
            ' stop2 of 09:00 = 32400 gives 3600, which fails; a stop2 of 07:00 wraps to 84600 and
            ' passes.
            tmpStopTime2 = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
            If (tmpStopTime2 > tmpStartTime) Then
                tmpStopTime2 = tmpStopTime2 - tmpStartTime
            Else
                tmpStopTime2 = (86400 - tmpStartTime) + tmpStopTime2
            End If

            ' A failing stop2 is reset to start2's hour and minute, which makes the upload
            ' interval zero length.
            If (tmpStopTime2 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop2.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Third upload interval: the stop must not come before its start within the cycle from start1,
    ''' with at least three upload intervals set.
    ''' </summary>
    Private Sub tmUplStop3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop3.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 3) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime3 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime3 = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
            If (tmpStopTime3 > tmpStartTime) Then
                tmpStopTime3 = tmpStopTime3 - tmpStartTime
            Else
                tmpStopTime3 = (86400 - tmpStartTime) + tmpStopTime3
            End If

            If (tmpStopTime3 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop3.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fourth upload interval's stop-versus-start check, needing numTotalUpl of at least 4.
    ''' </summary>
    Private Sub tmUplStop4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop4.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 4) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime4 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime4 = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
            If (tmpStopTime4 > tmpStartTime) Then
                tmpStopTime4 = tmpStopTime4 - tmpStartTime
            Else
                tmpStopTime4 = (86400 - tmpStartTime) + tmpStopTime4
            End If

            If (tmpStopTime4 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop4.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fifth upload interval's stop-versus-start check, needing numTotalUpl of at least 5.
    ''' </summary>
    Private Sub tmUplStop5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop5.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 5) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime5 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime5 = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
            If (tmpStopTime5 > tmpStartTime) Then
                tmpStopTime5 = tmpStopTime5 - tmpStartTime
            Else
                tmpStopTime5 = (86400 - tmpStartTime) + tmpStopTime5
            End If

            If (tmpStopTime5 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop5.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sixth upload interval's stop-versus-start check, needing numTotalUpl of at least 6.
    ''' </summary>
    Private Sub tmUplStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop6.Validated
        If (UploadMode.Text = "Multi-Interval" AndAlso numTotalUpl.Value >= 6) Then
            Dim tmpStartTime As Integer = 0
            Dim tmpStopTime As Integer = 0
            Dim tmpStopTime6 As Integer = 0
            tmpStartTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
            tmpStopTime = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
            If (tmpStopTime > tmpStartTime) Then
                tmpStopTime = (tmpStopTime - tmpStartTime)
            Else
                tmpStopTime = (86400 - tmpStartTime) + tmpStopTime
            End If

            tmpStopTime6 = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60
            If (tmpStopTime6 > tmpStartTime) Then
                tmpStopTime6 = tmpStopTime6 - tmpStartTime
            Else
                tmpStopTime6 = (86400 - tmpStartTime) + tmpStopTime6
            End If

            ' Seconds were discarded when converting, so two times in the same minute always
            ' compare equal and pass.
            If (tmpStopTime6 < tmpStopTime) Then
                MessageBox.Show("Please arrange time respectively on one day", "Utility")
                tmUplStop6.Value = New System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
            End If
        End If
    End Sub
#End Region
    
    ''' <summary>
    ''' Sets the shared count mClientCnt back to zero; every later use of that field starts from
    ''' this value.
    ''' </summary>
    Private Sub clearInstanceNumber()
        mClientCnt = 0
    End Sub
    ''' <summary>
    ''' Returns the folder holding the running assembly file. Because it is Shared, it can be called
    ''' without a form instance.
    ''' </summary>
    Public Shared Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName( _
          System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    ''' <summary>
    ''' Opens the about dialog modally, without filling in its model label, unlike mnAbout_Click.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim tmpForm As New AboutForm
        tmpForm.ShowDialog()
    End Sub
    ''''''''''''''''''''''''''''''''''' Misc Code '''''''''''''''''''''''''''''''''
    Private Sub mnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnHelp.Click
        ' The help PDF is chosen by the Model_Name of the bcSystemInfo bound to BscSystemInfo. Any
        ' exception raised while opening it, including a failed cast or a failed start, lands in
        ' the Catch below.
        Try
            ' The Using block disposes the Process object once Start returns; this does not close
            ' the program that was started.
            Using pi As New Process
            If (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29") Then
                InitialFileHelp = "CL29 Utility.pdf"
                ' The path is the application directory plus a folder named after the model, for
                ' example DirectoryPath & "\CL29\Help\CL29 Utility.pdf". The file name is also
                ' kept in InitialFileHelp.
                pi.StartInfo.FileName = My.Application.Info.DirectoryPath & "\CL29\Help\" & InitialFileHelp
            ElseIf (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32") Then
                InitialFileHelp = "CL32 Utility.pdf"
                pi.StartInfo.FileName = My.Application.Info.DirectoryPath & "\CL32\Help\" & InitialFileHelp
            End If
            ' Start opens the file named in StartInfo. A missing file or an empty FileName raises
            ' an exception, which leads to the error box.
            pi.Start()
            End Using
        Catch ex As Exception
            ' The error box title names the model; a Model_Name other than "CL29" or "CL32" shows
            ' no message at all.
            If (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29") Then
                MessageBox.Show("Can't open Help File.", "CL29 - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32") Then
                MessageBox.Show("Can't open Help File.", "CL32 - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows the about dialog after writing the model name into its lbModelName label. Other model
    ''' names leave the label as the form sets it.
    ''' </summary>
    Private Sub mnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        Dim tmpForm As New AboutForm
        If (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL29") Then
            tmpForm.lbModelName.Text = "CL29"
        ElseIf (CType(Me.BscSystemInfo.DataSource, bcSystemInfo).Model_Name = "CL32") Then
            tmpForm.lbModelName.Text = "CL32"
        End If
        tmpForm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Reads every register group from the device in a fixed order, then pushes the results into
    ''' the form. It first requires a channel that exists and is connected.
    ''' </summary>
    Private Sub mnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Nothing test comes first so that Connected is never read from a missing channel.
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        ' Only a No answer cancels the read; the comparison is <> No.
        If MessageBox.Show("Do you want to read register?", "Utility", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.No Then
            Try
                ' If Maximum allows it, the bar advances to 4, 8, 28, 36, 52, 60 and 76 as the
                ' steps below run, and then jumps to Maximum at the end.
                progressBar.Visible = True
                progressBar.Value = 0
                progressBar.Step = 4
                progressBar.PerformStep()
                ' DoRegProg returns False on failure. Its ErrMessage becomes the exception text,
                ' so the first failed group skips every later read and the refresh.
                If (mHwConfig.DoRegProg("ReadSystem", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                progressBar.PerformStep()
                If (mHwConfig.DoRegProg("ReadNetwork", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                ' Step sizes change between groups, so the bar moves by 20 before ReadDigital but
                ' by 4 before ReadNetwork.
                progressBar.Step = 20
                progressBar.PerformStep()
                If (mHwConfig.DoRegProg("ReadDigital", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                progressBar.Step = 8
                progressBar.PerformStep()
                If (mHwConfig.DoRegProg("ReadAnalog", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                progressBar.Step = 16
                progressBar.PerformStep()
                If (mHwConfig.DoRegProg("ReadCalendar", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                progressBar.Step = 8
                progressBar.PerformStep()
                If (mHwConfig.DoRegProg("ReadCalibrate", "") = False) Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If
                progressBar.Step = 16
                progressBar.PerformStep()
                ' After all six reads succeed, UpdateObjectData, RefreshAllBindingSource and
                ' GetFromNonBindingData run in that order, before the picture is redrawn from the
                ' refreshed controls.
                mHwConfig.UpdateObjectData()
                Me.RefreshAllBindingSource()
                Me.GetFromNonBindingData()
                ' The bar is set straight to Maximum, however far the steps got.
                progressBar.Value = progressBar.Maximum
                ' The record schedule picture is rebuilt the same way as in the Validated
                ' handlers, on a new bitmap the size of picBoxRec.
                Dim bitmapPicBoxRec As Bitmap = New Bitmap(Me.picBoxRec.Width, Me.picBoxRec.Height)
                drawTableRec(bitmapPicBoxRec)
                brushItvRec(bitmapPicBoxRec)
                MessageBox.Show("Read config completely", "Utility")
            Catch ex As Exception
                ' Shows either the device ErrMessage raised above or the message of any other
                ' exception that occurred during the read.
                MessageBox.Show(ex.Message, "Utility")
            Finally
                ' Finally hides the bar whether the read succeeded, failed, or stopped at the
                ' first failed group.
                progressBar.Visible = False
            End Try
        End If
    End Sub
End Class
