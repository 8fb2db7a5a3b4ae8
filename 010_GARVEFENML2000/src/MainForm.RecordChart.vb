' Draws the weekly recording schedule on the picBoxRec chart and keeps several option lists and
' input fields in step with what the user picks. Ticking a day checkbox, changing tmRecStop1 or
' validating tmRecStart1 builds a fresh bitmap the size of picBoxRec, has drawTableRec paint on it
' first, and then brushItvRec paints each record's time span as coloured blocks in the columns of
' the ticked days. Spans that pass midnight continue in the next day's column. The drawing reads
' shared form state: recStartTime, recStopTime, numTotalRec and chkRecWeeks. Interval combo boxes
' refill their averaging lists with the divisors of the chosen interval, and choosing an input
' type for channel one fills its unit and range boxes.
Imports System.Math
Imports System.Data.OleDb

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints records 0 to numTotalRec.Value - 1 onto bmp. Hour h begins at y = (h + 1) * YHEIGH,
    ''' and each 5 minutes adds one pixel. Day m (1 to 7) is the column starting at x = m * XWIDTH,
    ''' and a span that runs past midnight continues in column m + 1, where column 1 follows the
    ''' last day.
    ''' </summary>
    Private Sub brushItvRec(ByRef bmp As Bitmap)
        ' The bitmap is attached before any check so the Graphics opened later draws straight onto
        ' it. If the method exits early, whatever drawTableRec painted is still shown.
        picBoxRec.Image = bmp
        ' Record k is filled with myBrush(k), so the colour follows the record's position in
        ' recStartTime.
        Dim myBrush As Brush() = {Brushes.LightGray, Brushes.Tan, Brushes.Wheat, Brushes.Gold, Brushes.LimeGreen, Brushes.DodgerBlue}
        ' Set when a record starts on the day after the one before it. From then on, every later
        ' record is drawn one column to the right.
        Dim crossedMidnight As Boolean = False
        ' These values only seed the variables. The loop overwrites each one from recStartTime and
        ' recStopTime before it is used.
        Dim recStartHour As Integer = tmRecStart1.Value.Hour + 1
        Dim recStartMin As Integer = tmRecStart1.Value.Minute
        Dim recStopHour As Integer = tmRecStop1.Value.Hour + 1
        Dim recStopMin As Integer = tmRecStop1.Value.Minute
        Dim recStartHMS As Integer = recStartHour * 3600 + recStartMin * 60
        Dim recStopHMS As Integer = recStopHour * 3600 + recStopMin * 60
        Dim recStartY As Integer = recStartHour * YHEIGH + recStartMin + 1
        Dim recHeight As Integer = 0
        Dim recHeightNextDay As Integer = 0
        ' With no record times set up, nothing is painted over the grid.
        If IsNothing(recStartTime) Then Exit Sub
        For k As Integer = 0 To numTotalRec.Value - 1
            recStartHour = recStartTime(k).Value.Hour
            recStartMin = recStartTime(k).Value.Minute
            recStopHour = recStopTime(k).Value.Hour
            recStopMin = recStopTime(k).Value.Minute
            recStartHMS = recStartHour * 3600 + recStartMin * 60
            recStopHMS = recStopHour * 3600 + recStopMin * 60
            ' If the previous record stops later in the day than this one starts, this record
            ' begins after midnight. For example, 20:00–23:00 followed by a start at 01:00 gives
            ' prevHMS = 82800 > 3600.
            If Not crossedMidnight AndAlso k > 0 Then
                Dim prevHMS As Integer = recStopTime(k - 1).Value.Hour * 3600 + recStopTime(k - 1).Value.Minute * 60
                If prevHMS > recStartHMS Then
                    'Ex. 1:00 AM to 5:00 PM next day
                    crossedMidnight = True
                End If
            End If
            ' Whole minutes 0–59 divided by 5 never land on a .5 midpoint, so the result is a
            ' pixel offset from 0 to 12. For example, 12 minutes gives 2 and 58 minutes gives 12.
            recStartMin = Round(recStartMin / 5)
            recStopMin = Round(recStopMin / 5)
            ' The +1 on the hour skips the row above hour 0, and the final +1 clears the
            ' horizontal grid line. For example, 8:30 gives y = 9 * YHEIGH + 7.
            recStartY = (recStartHour + 1) * YHEIGH + recStartMin + 1
            recHeight = 0
            recHeightNextDay = 0
            ' A start partway into an hour first takes the rest of that hour row, then counts
            ' whole hours from the next hour. For 8:30 this adds YHEIGH - 6 and moves the start
            ' hour to 9.
            If recStartMin > 0 Then
                recHeight += YHEIGH - recStartMin
                recStartHour += 1
            End If
            ' Equal start and stop times mean a full 24-hour span, but only for the first record.
            ' For later records with equal times, only the partial-hour piece above can be
            ' non-zero.
            If recStartHMS = recStopHMS Then
                If k = 0 Then   'Each Record not the same
                    ' For 0:00 to 0:00, recHeight = 24 * YHEIGH from y = YHEIGH + 1, and
                    ' recHeightNextDay stays 0.
                    recHeight += (24 - recStartHour) * YHEIGH   'Ex. 12:00 AM to 12:00 AM 
                    recHeightNextDay += recStopHour * YHEIGH + recStopMin
                End If
            ElseIf recStartHMS < recStopHMS Then
                ' For 8:30 to 10:45, the partial hour gives YHEIGH - 6, this line adds 1 * YHEIGH,
                ' and the next line adds 9. The block then ends at 11 * YHEIGH + 10, which is
                ' exactly where 10:45 lies.
                recHeight += (recStopHour - recStartHour) * YHEIGH  'Ex. 8:00 AM to 12:00 PM
                recHeight += recStopMin
            Else
                ' A stop earlier than the start crosses midnight, so the piece after midnight goes
                ' in recHeightNextDay. For example, 21:00 to 5:00 gives 36 pixels from y = 265, then 60
                ' pixels from the top of the next day.
                recHeight += (24 - recStartHour) * YHEIGH  'Ex. 9:00 PM to 5:00 AM next day
                recHeightNextDay += recStopHour * YHEIGH + recStopMin
            End If
            ' A new Graphics is opened on the same bitmap for each record and released at End
            ' Using. Later records paint over earlier ones wherever they overlap.
            Using gr As Graphics = Graphics.FromImage(picBoxRec.Image)
                ' chkRecWeeks(m - 1) decides whether day column m gets this record.
                For m As Integer = 1 To 7
                    If chkRecWeeks(m - 1).Checked Then
                        'Ex. 8:00 PM to 10:00 AM next day
                        If crossedMidnight Then
                            ' After a midnight crossing, the whole record moves one column right,
                            ' and the last day column wraps back to column 1 at x = XWIDTH.
                            If m = 7 Then
                                ' Shifted slots still use recStartY and recHeight only. In this
                                ' branch recHeightNextDay is not drawn.
                                gr.FillRectangle(myBrush(k), New Rectangle(XWIDTH + 1, recStartY, XWIDTH - 1, recHeight))
                                If recHeight > 0 Then
                                    gr.DrawLine(Pens.Black, XWIDTH, recStartY - 1, XWIDTH * 2, recStartY - 1)
                                    gr.DrawLine(Pens.Black, XWIDTH, recStartY + recHeight - 1, XWIDTH * 2, recStartY + recHeight - 1)
                                End If
                            Else
                                gr.FillRectangle(myBrush(k), New Rectangle((m + 1) * XWIDTH + 1, recStartY, XWIDTH - 1, recHeight))
                                If recHeight > 0 Then
                                    gr.DrawLine(Pens.Black, (m + 1) * XWIDTH, recStartY - 1, (m + 2) * XWIDTH, recStartY - 1)
                                    gr.DrawLine(Pens.Black, (m + 1) * XWIDTH, recStartY + recHeight - 1, (m + 2) * XWIDTH, recStartY + recHeight - 1)
                                End If
                            End If
                        Else
                            ' The fill starts one pixel right of the column edge and is one pixel
                            ' narrower, which leaves the vertical grid lines visible. The two
                            ' black lines mark the block's top and bottom edges.
                            gr.FillRectangle(myBrush(k), New Rectangle(m * XWIDTH + 1, recStartY, XWIDTH - 1, recHeight))
                            If recHeight > 0 Then
                                gr.DrawLine(Pens.Black, m * XWIDTH, recStartY - 1, (m + 1) * XWIDTH, recStartY - 1)
                                gr.DrawLine(Pens.Black, m * XWIDTH, recStartY + recHeight - 1, (m + 1) * XWIDTH, recStartY + recHeight - 1)
                            End If
                            ' The part after midnight starts at the top of the next day's column,
                            ' at y = YHEIGH + 1 (hour 0). For 21:00–5:00 it fills 5 * YHEIGH
                            ' pixels there.
                            If recHeightNextDay > 0 Then
                                If m = 7 Then
                                    ' The last day column (m = 7) continues in column 1 rather
                                    ' than in a column past the grid.
                                    gr.FillRectangle(myBrush(k), New Rectangle(XWIDTH + 1, YHEIGH + 1, XWIDTH - 1, recHeightNextDay))
                                    If recHeightNextDay > 0 Then
                                        gr.DrawLine(Pens.Black, XWIDTH, YHEIGH, XWIDTH * 2, YHEIGH)
                                        gr.DrawLine(Pens.Black, XWIDTH, YHEIGH + recHeightNextDay, XWIDTH * 2, YHEIGH + recHeightNextDay)
                                    End If
                                Else
                                    gr.FillRectangle(myBrush(k), New Rectangle((m + 1) * XWIDTH + 1, YHEIGH + 1, XWIDTH - 1, recHeightNextDay))
                                    If recHeightNextDay > 0 Then
                                        gr.DrawLine(Pens.Black, (m + 1) * XWIDTH, YHEIGH, (m + 2) * XWIDTH, YHEIGH)
                                        gr.DrawLine(Pens.Black, (m + 1) * XWIDTH, YHEIGH + recHeightNextDay, (m + 2) * XWIDTH, YHEIGH + recHeightNextDay)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End Using
            ' Asks picBoxRec to repaint so each record's blocks show up on screen.
            picBoxRec.Invalidate()
            ' Once any slot crosses midnight, crossedMidnight stays True for all later slots, and they are
            ' drawn one day to the right. It is never reset inside the loop.
            If recStartHMS > recStopHMS Then crossedMidnight = True
        Next
    End Sub

    ''' <summary>
    ''' Every redraw starts from a new blank bitmap, so spans drawn for old settings do not remain.
    ''' drawTableRec must run before brushItvRec, or the grid would cover the blocks. This handler
    ''' fires only on validation, when focus leaves the picker, unlike the stop picker's
    ''' ValueChanged.
    ''' </summary>
    Private Sub tmRecStart1_Validated(sender As Object, e As EventArgs) Handles tmRecStart1.Validated
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Redraws on each change of the stop time, using the same new-bitmap, grid-then-blocks order.
    ''' </summary>
    Private Sub tmRecStop1_ValueChanged(sender As Object, e As EventArgs) Handles tmRecStop1.ValueChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Each day checkbox redraws the whole chart, because the columns that show each record depend
    ''' on which days are ticked.
    ''' </summary>
    Private Sub chkRecSun_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecSun.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecMon_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecMon.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecTue_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecTue.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecWed_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecWed.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecThu_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecThu.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecFri_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecFri.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    Private Sub chkRecSat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecSat.CheckedChanged
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub

    ''' <summary>
    ''' Refills channel ch's averaging combo with the counts that divide the number in its interval
    ''' text evenly. Ch is the 0-based channel index used in recInterval and recAverage.
    ''' </summary>
    Private Sub recAverage_AddItems(ch As Integer)
        recAverage(ch).Items.Clear()
        ' For example, "20 second" gives 1, 2, 4, 5, 10 and 20, which are all divisors of 20.
        ' Minute texts use the same lists as the matching second texts.
        If recInterval(ch).Text = "1 second" Then
            recAverage(ch).Items.AddRange(New Object() {1})
        ElseIf recInterval(ch).Text = "2 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf recInterval(ch).Text = "2 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 hour" Then
            ' "1 hour" uses the divisors of 60, the same list as "1 minute".
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        ' The text is reset to "1" even when no branch matched and the list stays empty, so
        ' averaging always falls back to 1.
        recAverage(ch).Text = "1"
    End Sub
    ''' <summary>
    ''' Each of the six interval combos refreshes the averaging list at its own index, from 0 for
    ''' cmbRecItv1 up to 5 for cmbRecItv6.
    ''' </summary>
    Private Sub cmbRecItv1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv1.SelectedIndexChanged
        recAverage_AddItems(0)
    End Sub

    Private Sub cmbRecItv2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv2.SelectedIndexChanged
        recAverage_AddItems(1)
    End Sub

    Private Sub cmbRecItv3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv3.SelectedIndexChanged
        recAverage_AddItems(2)
    End Sub

    Private Sub cmbRecItv4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv4.SelectedIndexChanged
        recAverage_AddItems(3)
    End Sub

    Private Sub cmbRecItv5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv5.SelectedIndexChanged
        recAverage_AddItems(4)
    End Sub

    Private Sub cmbRecItv6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecItv6.SelectedIndexChanged
        recAverage_AddItems(5)
    End Sub

    ''' <summary>
    ''' chkBackup can only be changed while radNewTab is selected.
    ''' </summary>
    Private Sub radNewTab_CheckedChanged(sender As Object, e As EventArgs) Handles radNewTab.CheckedChanged
        If radNewTab.Checked Then
            chkBackup.Enabled = True
        Else
            chkBackup.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The same interval-to-divisors table as recAverage_AddItems, applied to the single
    ''' cbxInterval and cbxAverage pair. The averaging text goes back to "1" whenever the interval
    ''' changes.
    ''' </summary>
    Private Sub cbxInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxInterval.SelectedIndexChanged
        cbxAverage.Items.Clear()
        If cbxInterval.Text = "1 second" Then
            cbxAverage.Items.AddRange(New Object() {1})
        ElseIf cbxInterval.Text = "2 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 2})
        ElseIf cbxInterval.Text = "3 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 3})
        ElseIf cbxInterval.Text = "5 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 5})
        ElseIf cbxInterval.Text = "10 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf cbxInterval.Text = "15 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf cbxInterval.Text = "20 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf cbxInterval.Text = "30 second" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf cbxInterval.Text = "1 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf cbxInterval.Text = "2 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 2})
        ElseIf cbxInterval.Text = "3 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 3})
        ElseIf cbxInterval.Text = "5 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 5})
        ElseIf cbxInterval.Text = "10 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf cbxInterval.Text = "15 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf cbxInterval.Text = "20 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf cbxInterval.Text = "30 minute" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf cbxInterval.Text = "1 hour" Then
            cbxAverage.Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        cbxAverage.Text = "1"
    End Sub

    ''' <summary>
    ''' Picking a channel-one input type fills txtAiUnits(0) and its range boxes. The
    ''' txtAiMaxScls/txtAiMinScls pair and the txtAiMaxIns/txtAiMinIns pair get the same limits.
    ''' </summary>
    Private Sub cbxAiType1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxAiType1.SelectedIndexChanged
        ' Group header items cannot stay selected. Moving the index to the next item raises this
        ' event again, so that item's branch fills in the fields.
        If cbxAiType1.SelectedItem.ToString().Contains("--- THERMOCOUPLE ---") Then
            cbxAiType1.SelectedIndex += 1
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("--- RTD ---") Then
            cbxAiType1.SelectedIndex += 1
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("--- RESISTOR ---") Then
            cbxAiType1.SelectedIndex += 1
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("--- VOLTAGE ---") Then
            cbxAiType1.SelectedIndex += 1
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("--- CURRENT ---") Then
            cbxAiType1.SelectedIndex += 1
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type R") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1700"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "1700"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type S") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1700"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "1700"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type K") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1300"
            txtAiMinScls(0).Text = "-250"
            txtAiMaxIns(0).Text = "1300"
            txtAiMinIns(0).Text = "-250"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type E") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1000"
            txtAiMinScls(0).Text = "-200"
            txtAiMaxIns(0).Text = "1000"
            txtAiMinIns(0).Text = "-200"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type J") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1200"
            txtAiMinScls(0).Text = "-200"
            txtAiMaxIns(0).Text = "1200"
            txtAiMinIns(0).Text = "-200"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type T") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "400"
            txtAiMinScls(0).Text = "-250"
            txtAiMaxIns(0).Text = "400"
            txtAiMinIns(0).Text = "-250"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Thermocouple Type B") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "1800"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "1800"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("RTD Type CU 10") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "250"
            txtAiMinScls(0).Text = "-100"
            txtAiMaxIns(0).Text = "250"
            txtAiMinIns(0).Text = "-100"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("RTD Type PT 100") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "800"
            txtAiMinScls(0).Text = "-200"
            txtAiMaxIns(0).Text = "800"
            txtAiMinIns(0).Text = "-200"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("RTD Type JPT 100") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "600"
            txtAiMinScls(0).Text = "-200"
            txtAiMaxIns(0).Text = "600"
            txtAiMinIns(0).Text = "-200"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("RTD Type PT 1000") Then
            txtAiUnits(0).Text = "Celsius"
            txtAiMaxScls(0).Text = "800"
            txtAiMinScls(0).Text = "-200"
            txtAiMaxIns(0).Text = "800"
            txtAiMinIns(0).Text = "-200"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Resistor Range 0-600 Ohm") Then
            txtAiUnits(0).Text = "Ohm"
            txtAiMaxScls(0).Text = "600"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "600"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Resistor Range 0-1200 Ohm") Then
            txtAiUnits(0).Text = "Ohm"
            txtAiMaxScls(0).Text = "1200"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "1200"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Resistor Range 0-4000 Ohm") Then
            txtAiUnits(0).Text = "Ohm"
            txtAiMaxScls(0).Text = "4000"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "4000"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-80 mV") Then
            txtAiUnits(0).Text = "mV"
            txtAiMaxScls(0).Text = "80"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "80"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-150 mV") Then
            txtAiUnits(0).Text = "mV"
            txtAiMaxScls(0).Text = "150"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "150"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-1 V") Then
            txtAiUnits(0).Text = "V"
            txtAiMaxScls(0).Text = "1"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "1"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-5 V") Then
            txtAiUnits(0).Text = "V"
            txtAiMaxScls(0).Text = "5"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "5"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-10 V") Then
            txtAiUnits(0).Text = "V"
            txtAiMaxScls(0).Text = "10"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "10"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-15 V") Then
            txtAiUnits(0).Text = "V"
            txtAiMaxScls(0).Text = "15"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "15"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Voltage Range 0-30 V") Then
            txtAiUnits(0).Text = "V"
            txtAiMaxScls(0).Text = "30"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "30"
            txtAiMinIns(0).Text = "0"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Current Range 4-20 mA") Then
            txtAiUnits(0).Text = "mA"
            txtAiMaxScls(0).Text = "20"
            txtAiMinScls(0).Text = "4"
            txtAiMaxIns(0).Text = "20"
            txtAiMinIns(0).Text = "4"
        ElseIf cbxAiType1.SelectedItem.ToString().Contains("Current Range 0-20 mA") Then
            txtAiUnits(0).Text = "mA"
            txtAiMaxScls(0).Text = "20"
            txtAiMinScls(0).Text = "0"
            txtAiMaxIns(0).Text = "20"
            txtAiMinIns(0).Text = "0"
        End If
    End Sub

End Class
