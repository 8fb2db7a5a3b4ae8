' Draws the weekly recording schedule on the record tab and keeps the averaging choices in step
' with the selected sampling interval. Each change to the start time, the stop time or a weekday
' check box builds a new bitmap and draws the empty hour-by-day grid on it with drawTableRec. It
' then paints each recording period over the grid with brushItvRec. The order matters because
' drawTableRec installs the bitmap as picBoxRec's image and clears it, and brushItvRec then draws
' onto that image. The interval combo box handlers refill the matching average list with the whole
' divisors of the chosen interval, and the Dispose override releases the designer component
' container.
Imports System.Data.OleDb
Imports System.Math
Imports MELVANEX1.CSV
Imports MELVANEX1.Table
Imports MELVANEX1.Serial
Imports System.ComponentModel
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    '-----------------------------------------------------------------------------------------
    'OBJECTIVE: draws the record table on the record tab
    'PARAMETERS: a reference to a bitmap (this is our canvas)
    Private Sub drawTableRec(ByRef bmp As Bitmap)
        Dim fnt As Font
        Dim brh() As Brush
        Dim day() As String
        Dim i As Integer
        Dim j As Integer
        ' The font is disposed at the end of the Using block. The brush and day arrays are indexed
        ' by column minus one, so column 1 is Sunday in red and column 7 is Saturday in violet.
        fnt = New Font("Microsoft Sans Sarif", 8, FontStyle.Regular) 'marker font
        'array of available brush colors - same as draw functions
        brh = New Brush() {Brushes.Red, Brushes.Yellow, Brushes.Pink, Brushes.Green, Brushes.Orange, Brushes.LightBlue, Brushes.Violet}
        day = New String() {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
        ' Swapping the image before drawing lets the previous bitmap be released. It is disposed
        ' only when it differs from the new one, so passing the bitmap already shown keeps it
        ' alive.
        Dim oldImage As Image = picBoxRec.Image
        picBoxRec.Image = bmp
        If oldImage IsNot Nothing AndAlso oldImage IsNot bmp Then oldImage.Dispose()
        'Draw record table
        Using g As Graphics = Graphics.FromImage(picBoxRec.Image)
            ' Clears a fixed 321 by 301 pixel area to white so that bars from an earlier draw do
            ' not survive the redraw.
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, 321, 301))
            ' Row 0 is the day header and rows 1 to 24 are the hours. The 5-minute pixel scale in
            ' brushItvRec relies on the cell height YHEIGH being 12.
            For i = 0 To 24
                For j = 0 To 7
                    'fill a single cell
                    Dim rect As New Rectangle((j * XWIDTH) + 1, (i * YHEIGH) + 1, XWIDTH - 1, YHEIGH - 1)
                    ' In the header row every cell, including the blank corner above the hour
                    ' labels, gets a black border. Only day cells get a color and a name.
                    If i = 0 Then 'draws censored part
                        g.DrawRectangle(Pens.Black, j * XWIDTH, i * YHEIGH, XWIDTH, YHEIGH)

                        If (j > 0) Then
                            g.FillRectangle(brh(j - 1), rect)
                            ' Friday's label in column 6 is placed 3 pixels further right than the
                            ' other day names.
                            If (j = 6) Then
                                g.DrawString(day(j - 1), fnt, Brushes.Black, (j * XWIDTH) + 7 + 3, 0)
                            Else
                                g.DrawString(day(j - 1), fnt, Brushes.Black, (j * XWIDTH) + 7, 0)
                            End If
                        End If
                    End If
                    ' Column 0 holds the hour labels. Rows 1 to 12 (00:00 to 11:00) are green and
                    ' rows 13 to 24 (12:00 to 23:00) are coral. The label is i - 1 because row 0
                    ' is the header.
                    If j = 0 Then 'draws rest of table without Day Horizon
                        g.DrawRectangle(Pens.Black, j * XWIDTH, i * YHEIGH, XWIDTH, YHEIGH)
                        If i > 0 Then
                            If i > 12 Then
                                g.FillRectangle(Brushes.LightCoral, rect)
                            Else
                                g.FillRectangle(Brushes.SpringGreen, rect)
                            End If
                            g.DrawString((i - 1).ToString("00") & ":00", fnt, Brushes.Black, 3, (i * YHEIGH) + 0)
                        End If
                    End If
                    'only updates the slots
                    If j > 0 AndAlso i > 0 Then
                        g.DrawLine(Pens.Black, (j + 1) * XWIDTH, i * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        g.DrawLine(Pens.Khaki, j * XWIDTH, (i + 1) * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        If i = 24 Then 'draws line under censored part of table
                            g.DrawLine(Pens.Black, j * XWIDTH, (i + 1) * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        End If
                    End If
                Next
            Next
            fnt.Dispose()
        End Using
        ' Invalidate makes the picture box repaint with the new image.
        picBoxRec.Invalidate()
    End Sub
    ''' <summary>
    ''' Paints one colored bar per recording period onto the grid for each checked weekday, at 1
    ''' pixel per 5 minutes inside 12-pixel hour rows. Periods come from recStartTime and
    ''' recStopTime for indices 0 to numTotalRec.Value - 1, and each index picks its own color from
    ''' the six-entry brush array. Once a period crosses midnight, or starts before the previous one
    ''' stopped, crossedMidnight stays set for the rest of the loop, and every later period is drawn
    ''' in the following day's column.
    ''' </summary>
    Private Sub brushItvRec(ByRef bmp As Bitmap)
        Dim startHr, startMin, stopHr, stopMin As Integer       '@ recStartTime
        Dim i, ypos, barHeight, nextDayHeight As Integer
        Dim startSecs, stopSecs As Integer
        Dim brush() As Brush
        Dim crossedMidnight As Boolean
        picBoxRec.Image = bmp
        'all available brush colors - same as draw functions
        brush = New Brush() {Brushes.LightGray, Brushes.Tan, Brushes.Wheat, Brushes.Gold, Brushes.LimeGreen, Brushes.DodgerBlue}
        crossedMidnight = False
        startHr = (tmRecStart1.Value.Hour) + 1          '@ recStartTime
        startMin = tmRecStart1.Value.Minute             '@ recStartTime
        stopHr = (tmRecStop1.Value.Hour) + 1            '@ recStopTime
        stopMin = tmRecStop1.Value.Minute               '@ recStopTime
        ypos = startHr * YHEIGH + startMin + 1
        barHeight = 0
        nextDayHeight = 0
        ' Without a start-time array nothing is painted, and only the empty table remains.
        If (IsNothing(recStartTime) = False) Then
            For i = 0 To numTotalRec.Value - 1
                startHr = (recStartTime(i).Value.Hour)
                startMin = recStartTime(i).Value.Minute
                stopHr = (recStopTime(i).Value.Hour)
                stopMin = recStopTime(i).Value.Minute
                ' Times are turned into seconds since midnight, with the seconds of each time
                ' ignored, so the comparisons below work on whole minutes.
                startSecs = startHr * (3600) + startMin * (60)
                stopSecs = stopHr * (3600) + stopMin * (60)

                'adjusts censored periods
                If (crossedMidnight = False AndAlso i > 0) Then
                    If (((recStopTime(i - 1).Value.Hour * 3600) + (recStopTime(i - 1).Value.Minute * 60)) > startSecs) Then
                        crossedMidnight = True
                    End If
                End If

                ' Dividing with / yields a Double that is rounded to the nearest Integer on
                ' assignment. So 27 minutes becomes 5 pixels and 28 becomes 6. Whole minutes
                ' divided by 5 never end in exactly .5.
                startMin = startMin / 5
                stopMin = stopMin / 5
                ' The bar starts in row startHr + 1 because row 0 is the header. The minute pixels
                ' are added, plus 1 to step past the grid line, so 08:25 gives 9 * 12 + 5 + 1 =
                ' 114.
                ypos = (startHr + 1) * YHEIGH + startMin + 1
                barHeight = 0
                nextDayHeight = 0

                If (startMin > 0) Then
                    ' A part hour adds the pixels left in its row and moves counting to the next
                    ' full hour. For 08:25 to 10:40 this gives 7, then 12 for hour 9, then 8 for the
                    ' stop minutes: 27 pixels in all.
                    barHeight = barHeight + (YHEIGH - startMin)
                    startHr = startHr + 1
                End If
                ' For the first record, equal start and stop times mean a full 24-hour period. For
                ' 08:00 to 08:00 the bar is 16 * 12 = 192 pixels down to midnight, then 8 * 12 =
                ' 96 pixels from 00:00 of the next day. For later records, equal times add nothing
                ' beyond any part-hour pixels.
                If (startSecs = stopSecs) Then
                    If i = 0 Then
                        barHeight = barHeight + (24 - startHr) * YHEIGH
                        nextDayHeight += (stopHr * YHEIGH) + stopMin
                    End If
                ElseIf (startSecs < stopSecs) Then
                    barHeight = barHeight + (stopHr - startHr) * YHEIGH
                    barHeight = barHeight + stopMin
                Else
                    ' A stop earlier than the start runs past midnight. The bar runs to the bottom
                    ' of the start day, and nextDayHeight is the height drawn from 00:00 of the next
                    ' day. 22:00 to 02:30 gives 24 pixels, then 2 * 12 + 6 = 30.
                    barHeight = barHeight + (24 - startHr) * YHEIGH
                    nextDayHeight += (stopHr * YHEIGH) + stopMin
                End If

                ' All checked weekdays get the same bar geometry, and only the x position changes
                ' with the column.
                Using g As Graphics = Graphics.FromImage(picBoxRec.Image)
                    ' j is the column index with 1 for Sunday, and chkRecWeeks(j - 1) is the check
                    ' box for that column.
                    For j = 1 To 7
                        If chkRecWeeks(j - 1).Checked Then
                            ' A censored period is drawn one column to the right, on the following
                            ' day, and its nextDayHeight spillover is not drawn.
                            If crossedMidnight = True Then
                                ' When the bar is shifted, Saturday's bar wraps around to the
                                ' Sunday column, which starts at x = XWIDTH.
                                If j = 7 Then 'for Saturday
                                    g.FillRectangle(brush(i), New Rectangle(XWIDTH + 1, ypos, XWIDTH - 1, barHeight))
                                    ' The black lines mark the bar's top and bottom edges, drawn 1
                                    ' pixel above ypos and above its end so that they cover the
                                    ' grid lines there.
                                    If (barHeight > 0) Then
                                        g.DrawLine(Pens.Black, XWIDTH, ypos - 1, (XWIDTH * 2), ypos - 1)
                                        g.DrawLine(Pens.Black, XWIDTH, ypos + barHeight - 1, (XWIDTH * 2), ypos + barHeight - 1)
                                    End If
                                Else
                                    g.FillRectangle(brush(i), New Rectangle(((j + 1) * XWIDTH) + 1, ypos, XWIDTH - 1, barHeight))
                                    If (barHeight > 0) Then
                                        g.DrawLine(Pens.Black, (j + 1) * XWIDTH, ypos - 1, (j + 2) * XWIDTH, ypos - 1)
                                        g.DrawLine(Pens.Black, (j + 1) * XWIDTH, ypos + barHeight - 1, (j + 2) * XWIDTH, ypos + barHeight - 1)
                                    End If
                                End If
                            Else ' start time does not cross from one day to the next
                                g.FillRectangle(brush(i), New Rectangle((j * XWIDTH) + 1, ypos, XWIDTH - 1, barHeight))
                                If (barHeight > 0) Then
                                    g.DrawLine(Pens.Black, j * XWIDTH, ypos - 1, (j + 1) * XWIDTH, ypos - 1)
                                    g.DrawLine(Pens.Black, j * XWIDTH, ypos + barHeight - 1, (j + 1) * XWIDTH, ypos + barHeight - 1)
                                End If
                                ' The spillover starts at YHEIGH + 1, just under the header, which
                                ' is 00:00 of the next column. From Saturday it wraps to Sunday,
                                ' like the shifted bars above.
                                If (nextDayHeight > 0) Then
                                    If j = 7 Then 'for Saturday
                                        g.FillRectangle(brush(i), New Rectangle(XWIDTH + 1, YHEIGH + 1, XWIDTH - 1, nextDayHeight))
                                        If nextDayHeight > 0 Then
                                            g.DrawLine(Pens.Black, XWIDTH, YHEIGH, 2 * XWIDTH, YHEIGH)
                                            g.DrawLine(Pens.Black, XWIDTH, YHEIGH + nextDayHeight, 2 * XWIDTH, YHEIGH + nextDayHeight)
                                        End If
                                    Else
                                        g.FillRectangle(brush(i), New Rectangle(((j + 1) * XWIDTH) + 1, YHEIGH + 1, XWIDTH - 1, nextDayHeight))
                                        If nextDayHeight > 0 Then
                                            g.DrawLine(Pens.Black, (j + 1) * XWIDTH, YHEIGH, (j + 2) * XWIDTH, YHEIGH)
                                            g.DrawLine(Pens.Black, (j + 1) * XWIDTH, YHEIGH + nextDayHeight, (j + 2) * XWIDTH, YHEIGH + nextDayHeight)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End Using
                ' The picture box is invalidated once per period, after that period's bars are
                ' drawn for every checked day.
                picBoxRec.Invalidate()
                ' The flag is set only after drawing, so a period that itself runs past midnight
                ' is still drawn on its own day, with its spillover, and only the periods after it
                ' shift.
                If startSecs > stopSecs Then
                    crossedMidnight = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart on a fresh bitmap the size of the picture box. drawTableRec must
    ''' run first because it installs and clears the bitmap before brushItvRec paints the bars. The
    ''' start picker redraws on Validated, while the stop picker redraws on every ValueChanged.
    ''' </summary>
    Private Sub tmRecStart1_Validated(sender As System.Object, e As System.EventArgs) Handles tmRecStart1.Validated
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub tmRecStop1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles tmRecStop1.ValueChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    ''' <summary>
    ''' Each weekday check box triggers the same full redraw, so the bars for that column appear or
    ''' disappear with the box.
    ''' </summary>
    Private Sub chkRecSun_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecSun.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecMon_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecMon.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecTue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecTue.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecWed_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecWed.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecThu_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecThu.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecFri_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecFri.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecSat_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRecSat.CheckedChanged
        Dim bmp As Bitmap
        bmp = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    ' add entries to record average combobox based on selected interval
    Private Sub recAverage_AddItems(ch As Integer)
        ' Each list holds every whole divisor of the number in the interval text, with "1 minute"
        ' and "1 hour" treated as 60. So "20 second" offers 1, 2, 4, 5, 10 and 20, and "1 hour"
        ' offers the twelve divisors of 60. Text that matches no entry leaves the list empty.
        recAverage(ch).Items.Clear()
        If (recInterval(ch).Text = "1 second") Then
            recAverage(ch).Items.AddRange(New Object() {1})
        ElseIf (recInterval(ch).Text = "2 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf (recInterval(ch).Text = "3 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf (recInterval(ch).Text = "5 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf (recInterval(ch).Text = "10 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf (recInterval(ch).Text = "15 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf (recInterval(ch).Text = "20 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf (recInterval(ch).Text = "30 second") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf (recInterval(ch).Text = "1 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf (recInterval(ch).Text = "2 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf (recInterval(ch).Text = "3 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf (recInterval(ch).Text = "5 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf (recInterval(ch).Text = "10 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf (recInterval(ch).Text = "15 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf (recInterval(ch).Text = "20 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf (recInterval(ch).Text = "30 minute") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf (recInterval(ch).Text = "1 hour") Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        ' "1" appears in every list, so resetting to it after the list is refilled leaves a value
        ' that is always offered.
        recAverage(ch).Text = "1"

    End Sub
    ''' <summary>
    ''' Each of the six interval combo boxes passes its zero-based channel index, 0 to 5, to the
    ''' shared list builder.
    ''' </summary>
    Private Sub cmbRecItv1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv1.SelectedIndexChanged
        recAverage_AddItems(0)
    End Sub

    Private Sub cmbRecItv2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv2.SelectedIndexChanged
        recAverage_AddItems(1)
    End Sub

    Private Sub cmbRecItv3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv3.SelectedIndexChanged
        recAverage_AddItems(2)
    End Sub

    Private Sub cmbRecItv4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv4.SelectedIndexChanged
        recAverage_AddItems(3)
    End Sub

    Private Sub cmbRecItv5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv5.SelectedIndexChanged
        recAverage_AddItems(4)
    End Sub

    Private Sub cmbRecItv6_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRecItv6.SelectedIndexChanged
        recAverage_AddItems(5)
    End Sub

    Private Sub radNewTab_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNewTab.CheckedChanged
        ' chkBackup can be used only while radNewTab is selected. Disabling it leaves its checked
        ' state unchanged.
        If radNewTab.Checked Then
            chkBackup.Enabled = True
        Else
            chkBackup.Enabled = False
        End If
    End Sub

    Private Sub cbxInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxInterval.SelectedIndexChanged
        ' Uses the same divisor table as recAverage_AddItems, applied to the single cbxInterval
        ' and cbxAverage pair. A change to one table has to be repeated in the other to keep both
        ' tabs alike.
        cbxAverage.Items.Clear()
        If (cbxInterval.Text = "1 second") Then
            cbxAverage.Items.AddRange(New Object() {1})
        ElseIf (cbxInterval.Text = "2 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 2})
        ElseIf (cbxInterval.Text = "3 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 3})
        ElseIf (cbxInterval.Text = "5 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 5})
        ElseIf (cbxInterval.Text = "10 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf (cbxInterval.Text = "15 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf (cbxInterval.Text = "20 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf (cbxInterval.Text = "30 second") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf (cbxInterval.Text = "1 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf (cbxInterval.Text = "2 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 2})
        ElseIf (cbxInterval.Text = "3 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 3})
        ElseIf (cbxInterval.Text = "5 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 5})
        ElseIf (cbxInterval.Text = "10 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf (cbxInterval.Text = "15 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf (cbxInterval.Text = "20 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf (cbxInterval.Text = "30 minute") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf (cbxInterval.Text = "1 hour") Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        ' Resets the average to 1 after the list is rebuilt, as recAverage_AddItems does.
        cbxAverage.Text = "1"
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose run even if releasing components throws.
        ' Components are released only on an explicit dispose, when disposing is True, and not
        ' from a finalizer.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
