' Event handlers of the main form. They check multi-interval recording and upload times, run the
' menu and toolbar commands, and show or hide parts of the panels. They also read, set and save
' the clock calibration of the device over the connected channel. The time checks turn each
' picker's hour and minute into seconds after the first interval's start, wrapping past midnight,
' and reset a picker that falls before its bound. The device handlers share one pattern: check
' that mHwConfig.CurrentChannel is connected, send an ASCII command ending in a carriage return,
' then read the reply and look for an OK tag. drawTableRec paints the weekly hour grid into a new
' bitmap, which is then passed to brushItvRec.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the stop time of recording interval 6 when its picker loses focus: measured forward
    ''' from the start of interval 1, the stop must not come before the start of interval 6. The
    ''' chart is redrawn whether or not the value was reset.
    ''' </summary>
    Private Sub tmRecStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRecStop6.Validated
        ' mSystem is reloaded from the binding source so the message box caption uses the current
        ' Model_Name.
        mSystem = BscSystemInfo.DataSource

        ' The check only applies in multi-interval mode and only when interval 6 is in use, which
        ' needs at least six intervals.
        If RecordMode.Text = "Multi-Interval" Then
            If numTotalRec.Value >= 6 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                ' Seconds after midnight, using hours and minutes only; the seconds of the picker
                ' are ignored. Every other time is measured forward from this point.
                baseSeconds = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
                boundOffset = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
                ' A time after the base is measured directly; a time at or before the base wraps
                ' into the next day. For example, with base 22:00 (79200) and start6 at 23:00
                ' (82800), the offset is 3600. A time exactly equal to the base gets 86400, a full
                ' day, rather than zero.
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                ' Same wrap for the stop time. Example: with base 22:00, a stop at 01:00 gives
                ' 86400 - 79200 + 3600 = 10800, which is after the 3600 bound, so it is accepted.
                timeOffset = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                ' Only a stop strictly earlier than the start on this wrapped scale is rejected;
                ' equal times pass. With base 22:00, a stop at 22:30 gives offset 1800, which is
                ' below the 3600 bound.
                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    ' The rejected stop is set to the hour and minute of start6 on today's date,
                    ' so the interval becomes zero length rather than negative.
                    tmRecStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
                End If

                ' A new bitmap sized to the picture box is created each time; drawTableRec makes
                ' it the box's image and disposes of the previous one, and brushItvRec then
                ' receives the same bitmap.
                Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
                drawTableRec(bmp)
                brushItvRec(bmp)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Checks that upload interval 2 does not start before interval 1 stops, using the same
    ''' seconds-after-start1 wrap as the recording check. Unlike the recording handler, no chart is
    ''' redrawn.
    ''' </summary>
    Private Sub tmUplStart2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart2.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            ' Interval 2 only exists when at least two upload intervals are selected.
            If numTotalUpl.Value >= 2 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                ' The bound here is the stop of the previous interval, so the intervals follow one
                ' another in order within one day that starts at tmUplStart1.
                boundOffset = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                ' Example: start1 08:00, stop1 10:00 (bound 7200), start2 09:00 (offset 3600) is
                ' rejected; start2 07:00 wraps to 82800 and is accepted, because it is read as
                ' late in the same day.
                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    ' On rejection the start moves to the previous stop's hour and minute, so the
                    ' two intervals touch without overlapping.
                    tmUplStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same rule for interval 3: its start is compared with the stop of interval 2, and only when
    ''' three or more intervals are in use.
    ''' </summary>
    Private Sub tmUplStart3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart3.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 3 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                ' The failure message and the reset follow the interval 2 handler; only the
                ' controls involved differ.
                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 4 start against interval 3 stop, active from four intervals up.
    ''' </summary>
    Private Sub tmUplStart4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart4.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 4 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 5 start against interval 4 stop, active from five intervals up.
    ''' </summary>
    Private Sub tmUplStart5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart5.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 5 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 6 start against interval 5 stop, active only when all six intervals are in use.
    ''' </summary>
    Private Sub tmUplStart6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStart6.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 6 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks that upload interval 2 stops no earlier than it starts; together with the start check
    ''' above, each interval's start and stop are kept in order on the wrapped day.
    ''' </summary>
    Private Sub tmUplStop2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop2.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 2 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                ' A stop equal to its start passes, because only a strictly smaller offset is
                ' rejected.
                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    ' The stop is pulled back to the start of the same interval, never to a
                    ' neighbouring one.
                    tmUplStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 3 stop against interval 3 start, active from three intervals up.
    ''' </summary>
    Private Sub tmUplStop3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop3.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 3 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 4 stop against interval 4 start, active from four intervals up.
    ''' </summary>
    Private Sub tmUplStop4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop4.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 4 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 5 stop against interval 5 start, active from five intervals up.
    ''' </summary>
    Private Sub tmUplStop5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop5.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 5 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interval 6 stop against interval 6 start, active only when all six upload intervals are in
    ''' use.
    ''' </summary>
    Private Sub tmUplStop6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUplStop6.Validated
        mSystem = BscSystemInfo.DataSource

        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 6 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0

                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If

                If timeOffset < boundOffset Then
                    MessageBox.Show("Please arrange time respectively on one day", mSystem.Model_Name)
                    tmUplStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the shared mClientCnt counter to zero.
    ''' </summary>
    Private Sub clearInstanceNumber()
        mClientCnt = 0
    End Sub
    ''' <summary>
    ''' Returns the folder of the running assembly's file, taken from its full path with the file
    ''' name removed.
    ''' </summary>
    Public Shared Function GetAppPath() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Shows a new About dialog modally; the main form waits until it closes.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim aboutBox As New AboutForm
        aboutBox.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens the help PDF through the operating system, from a path built from the application
    ''' folder and Model_Name.
    ''' </summary>
    Private Sub mnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnHelp.Click
        mSystem = BscSystemInfo.DataSource

        Try
            Dim Proc As New Process()
            ' The path takes the form <app folder>\<Model_Name>\Help\<Model_Name> Utility.pdf, so
            ' the model name decides both the folder and the file name.
            Proc.StartInfo.FileName = My.Application.Info.DirectoryPath & "\" & mSystem.Model_Name & "\Help\" & mSystem.Model_Name & " Utility.pdf"
            Proc.Start()
        Catch ex As Exception
            ' Any exception raised while starting the process, such as for a missing file, ends
            ' here with a fixed error message.
            MessageBox.Show("Can't open Help File.", mSystem.Model_Name & " - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the same About dialog as the other help menu item.
    ''' </summary>
    Private Sub mnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        Dim aboutBox As New AboutForm
        aboutBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' The menu item reuses the toolbar read handler and passes on the same sender and arguments.
    ''' </summary>
    Private Sub mnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRead.Click
        tsBtnRead_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The menu item reuses the toolbar write handler.
    ''' </summary>
    Private Sub mnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnWrite.Click
        tsBtnWrite_Click(sender, e)
    End Sub
    ''' <summary>
    ''' After import, the recording chart is rebuilt so it shows the imported values.
    ''' </summary>
    Private Sub mnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnImport.Click
        Import_Config_File()

        ' drawTableRec paints the blank grid first, so brushItvRec, called after it on the same
        ' bitmap, works over the grid rather than being wiped by its white fill.
        Dim bmp As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(bmp)
        brushItvRec(bmp)
    End Sub
    ''' <summary>
    ''' Export needs no redraw because the form's values do not change.
    ''' </summary>
    Private Sub mnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExport.Click
        Export_Config_File()
    End Sub
    ''' <summary>
    ''' Opens the clock dialog held by mHwConfig modally; tsBtnRTC_Click opens the same dialog.
    ''' </summary>
    Private Sub mnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens the compensation dialog held by mHwConfig modally.
    ''' </summary>
    Private Sub mnAiComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAiComp.Click
        mHwConfig.CompDisp.ShowDialog()

    End Sub
    ''' <summary>
    ''' Clears the status strip text. Turning the timer off makes each enable a one-shot delay
    ''' before the message disappears.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub
    ''' <summary>
    ''' The on/off labels and text boxes for input 1 are shown only while the status option is
    ''' selected.
    ''' </summary>
    Private Sub radDi1Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Status.CheckedChanged
        If radDi1Status.Checked Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The counter option's handler also tests radDi1Status, so whichever radio of the pair raises
    ''' the event, visibility follows the status option.
    ''' </summary>
    Private Sub radDi1Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi1Counter.CheckedChanged
        If radDi1Status.Checked Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Same visibility rule for input 2, driven by its status option.
    ''' </summary>
    Private Sub radDi2Status_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Status.CheckedChanged
        If radDi2Status.Checked Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Like the input 1 counter handler, this tests radDi2Status rather than its own radio.
    ''' </summary>
    Private Sub radDi2Counter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDi2Counter.CheckedChanged
        If radDi2Status.Checked Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The command text decides which extra controls appear; a text containing "Create device" is
    ''' tested first, so it wins over "Edit device".
    ''' </summary>
    Private Sub cbxCommand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCommand.SelectedIndexChanged
        If cbxCommand.Text.Contains("Create device") Then
            ' Creating a device shows the creation panel and hides the keep-values check box.
            pnlCreate.Visible = True
            chkRemain.Visible = False
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            ' Editing a device shows only the check box.
            pnlCreate.Visible = False
            chkRemain.Visible = True
        Else
            ' Any other command hides both.
            pnlCreate.Visible = False
            chkRemain.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Toolbar shortcut for the same clock dialog as mnRTC_Click.
    ''' </summary>
    Private Sub tsBtnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub
    ''' <summary>
    ''' Starts or stops the device's clock-output test, depending on the button's current caption,
    ''' and on success flips the caption and enables or disables the calibration controls.
    ''' </summary>
    Private Sub btnGenClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenClk.Click
        mSystem = BscSystemInfo.DataSource

        ' Nothing is sent without a channel that reports itself connected; both cases show the
        ' same message.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        Try

            ' sndByte is declared with one element, then replaced by the encoded command in
            ' whichever branch matches the caption.
            Dim sndByte(0) As Byte
            Dim rcvByte() As Byte

            If btnGenClk.Text.Contains("Run") Then
                ' "Run" sends the command ending in 01, and "Stop" the one ending in 00, each
                ' closed by a carriage return.
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFTGEN01" & vbCr)
            ElseIf btnGenClk.Text.Contains("Stop") Then
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFTGEN00" & vbCr)
            End If

            'Check Timeout Receive
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' SendMessage returning False is turned into an exception carrying
            ' mHwConfig.ErrMessage, so every failure is shown through the single Catch below.
            If mHwConfig.CurrentChannel.SendMessage(sndByte) Then
                'Get Respond
                rcvByte = mHwConfig.CurrentChannel.GetByteData
                ' The reply only has to contain "TGEN>OK" somewhere in it; any other reply counts
                ' as a failure and the caption is left as it was.
                If System.Text.Encoding.ASCII.GetString(rcvByte).Contains("TGEN>OK") Then
                    If btnGenClk.Text.Contains("Run") Then
                        btnGenClk.Text = "Stop"
                        ' The frequency box and the calibrate and save buttons can only be used
                        ' while the test output is running, and are disabled again when it stops.
                        txtFreq.Enabled = True
                        btnCalRtc.Enabled = True
                        btnSvRtc.Enabled = True
                    ElseIf btnGenClk.Text.Contains("Stop") Then
                        btnGenClk.Text = "Run"
                        txtFreq.Enabled = False
                        btnCalRtc.Enabled = False
                        btnSvRtc.Enabled = False
                    End If
                Else
                    Throw New Exception("Send command fail")
                End If
            Else
                Throw New Exception(mHwConfig.ErrMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the current calibration value from the device and shows it as a signed number in
    ''' txtCalRtc.
    ''' </summary>
    Private Sub btnRdCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdCalRtc.Click
        mSystem = BscSystemInfo.DataSource

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        Try
            Dim sndByte(0) As Byte
            Dim rcvByte() As Byte
            Dim retTxt As String
            Dim calSign As Byte = 0
            Dim calReg As Byte = 0
            ' calNum is signed and stays 0 if the sign field is neither 0 nor 1.
            Dim calNum As SByte = 0

            ' The read command takes no arguments.
            sndByte = System.Text.Encoding.ASCII.GetBytes("#FFTREA" & vbCr)

            'Check Timeout Receive
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(sndByte) Then
                'Get Respond
                rcvByte = mHwConfig.CurrentChannel.GetByteData
                retTxt = System.Text.Encoding.ASCII.GetString(rcvByte)

                ' Positions 5 to 8 are read from the start of the reply, right after "TREA>" when
                ' the reply begins with it: two hex digits give the sign, and two more give the
                ' register.
                If retTxt.Contains("TREA>0") Then
                    'รับค่าเป็น ASCII แปลงค่าก่อน
                    calSign = Convert.ToByte(retTxt.Substring(5, 2), 16)
                    ' A non-hex pair makes Convert.ToByte throw, and the Catch shows that message.
                    calReg = Convert.ToByte(retTxt.Substring(7, 2), 16)
                    ' Only the low six bits are kept, so the size is 0 to 63.
                    calReg = calReg And &H3F
                    ' Example: a reply "TREA>0105" gives sign 1 and register 0x05, so -5 is shown;
                    ' "TREA>0005" would show 5.
                    If calSign = 0 Then
                        calNum = calReg
                    ElseIf calSign = 1 Then
                        calNum = calReg * -1
                    End If

                    txtCalRtc.Text = calNum.ToString()
                Else
                    Throw New Exception("Send command fail")
                End If
            Else
                Throw New Exception(mHwConfig.ErrMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the measured frequency typed by the user into a calibration byte and sends it to the
    ''' device, with a direction flag in the command prefix.
    ''' </summary>
    Private Sub btnCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalRtc.Click
        mSystem = BscSystemInfo.DataSource

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        ElseIf mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        Try
            ' IsNumeric is checked first so that CSng below does not fail on text.
            If IsNumeric(txtFreq.Text) = False Then
                Throw New Exception("Please put number only")
            End If

            Dim userFreq As Single = CSng(txtFreq.Text)
            Dim freqErr As Single = 0.0, retTxt As String = ""
            ' The error is the shortfall from 512 as a fraction of 512, multiplied by one million.
            ' Example: 511.99 gives (0.01 / 512) * 1000000 = 19.53.
            freqErr = (512 - userFreq) / 512
            freqErr = freqErr * 1000000

            Dim sndByte(0) As Byte
            Dim calByte(0) As Byte
            Dim rcvByte() As Byte

            ' A zero or positive error (measured at or below 512) takes the 00 prefix with divisor
            ' 4.069; a negative error takes the 01 prefix with divisor 2.035, and its sign is
            ' flipped.
            If freqErr >= 0 Then
                ' Example: 19.53 / 4.069 = 4.80, which rounds to 5. Math.Round rounds halves to
                ' the even number. A result above 255 fails the conversion to Byte, and that
                ' exception's message is shown.
                Dim calVal As Byte = Math.Round(freqErr / 4.069)
                ' Values from 64 to 255 fit in a Byte but are refused here, which keeps the result
                ' within six bits.
                If calVal > 63 Then
                    Throw New Exception("Error is over range")
                End If
                ' GetBytes of the Short is copied from index 0, so calByte holds the low-order
                ' byte on little-endian systems, which equals calVal.
                Array.ConstrainedCopy(BitConverter.GetBytes(CShort(calVal)), 0, calByte, 0, 1)
                retTxt = ConvByteToAscii(calByte)
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFTCAL00" & retTxt & vbCr)
            Else
                ' Example: 512.01 gives an error of -19.53; (-19.53 / 2.035) * -1 = 9.60, which
                ' rounds to 10.
                Dim calVal As Byte = Math.Round((freqErr / 2.035) * -1)
                If calVal > 63 Then
                    Throw New Exception("Error is over range")
                End If
                ' The conversion to text is the same as in the positive branch; only the prefix
                ' differs.
                Array.ConstrainedCopy(BitConverter.GetBytes(CShort(calVal)), 0, calByte, 0, 1)
                retTxt = ConvByteToAscii(calByte)
                sndByte = System.Text.Encoding.ASCII.GetBytes("#FFTCAL01" & retTxt & vbCr)
            End If

            'Check Timeout Receive
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' Success needs both a completed send and a reply containing "TCAL>OK"; anything else
            ' is reported as an exception.
            If mHwConfig.CurrentChannel.SendMessage(sndByte) Then
                'Get Respond
                rcvByte = mHwConfig.CurrentChannel.GetByteData
                retTxt = System.Text.Encoding.ASCII.GetString(rcvByte)
                If Not retTxt.Contains("TCAL>OK") Then
                    Throw New Exception("Send command fail")
                End If
            Else
                Throw New Exception(mHwConfig.ErrMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub
    ''' <summary>
    ''' Asks the device to store its calibration register in flash, after the user confirms.
    ''' </summary>
    Private Sub btnSvRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvRtc.Click
        mSystem = BscSystemInfo.DataSource

        ' The confirmation comes before the connection check, so the question is asked even when
        ' no device is connected.
        If MessageBox.Show("Do you want to save register into flash?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' OrElse skips the Connected test when there is no channel.
        If mHwConfig.CurrentChannel Is Nothing OrElse mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        Try
            ' The save command takes no arguments.
            Dim sndByte() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            Dim rcvByte() As Byte
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(sndByte) Then
                rcvByte = mHwConfig.CurrentChannel.GetByteData()
                ' A reply without "SVCR>OK" produces no message at all; only success is reported.
                If System.Text.Encoding.ASCII.GetString(rcvByte).Contains("SVCR>OK") Then
                    MessageBox.Show("Save Config OK", mSystem.Model_Name)
                End If
            Else
                ' This branch takes the error text from the channel, whereas the other device
                ' handlers use mHwConfig.ErrMessage.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub
    ''' <summary>
    ''' Paints the empty weekly recording grid into bmp and installs bmp as the picture box image:
    ''' one header row with day names, a left column of hour labels, and 24 hour rows by 7 day
    ''' columns.
    ''' </summary>
    Private Sub drawTableRec(ByRef bmp As Bitmap)
        Dim font As New Font("Microsoft Sans Sarif", 8, FontStyle.Regular)
        ' One brush per day column, from Sunday to Saturday, indexed by column minus one, in step
        ' with DOW.
        Dim colors() As Brush = _
            {Brushes.Red, Brushes.Yellow, Brushes.Pink, Brushes.Green, Brushes.Orange, Brushes.LightBlue, Brushes.Violet}
        Dim DOW() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}

        'Clear
        Dim oldImage As Image = picBoxRec.Image
        ' The picture box takes over bmp, and the image it replaces is disposed, unless it is the
        ' same object, so repeated redraws with new bitmaps do not pile up images.
        picBoxRec.Image = bmp
        If oldImage IsNot Nothing AndAlso oldImage IsNot bmp Then
            oldImage.Dispose()
        End If

        ' Graphics is disposed by Using; drawing goes straight into the bitmap now shown by the
        ' box.
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(picBoxRec.Image)
            'Draw Base Table
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, picBoxRec.Width - 1, picBoxRec.Height - 1))

            ' Row 0 is the header and rows 1 to 24 are hours 00 to 23; column 0 holds the labels
            ' and columns 1 to 7 the days.
            For i As Integer = 0 To 24      'row
                For j As Integer = 0 To 7     'col
                    ' The fill rectangle is inset by one pixel on each side so that colour fills
                    ' do not cover the black cell borders.
                    Dim titleCol As New Rectangle(j * XWIDTH + 1, i * YHEIGH + 1, XWIDTH - 2, YHEIGH - 2)
                    'Header
                    If i = 0 Then
                        g.DrawRectangle(Pens.Black, j * XWIDTH, i * YHEIGH, XWIDTH, YHEIGH)
                        If j > 0 Then
                            g.FillRectangle(colors(j - 1), titleCol)
                            ' The Friday header (column 6) is shifted three more pixels to the
                            ' right than the other day names.
                            If j = 6 Then
                                g.DrawString(DOW(j - 1), font, Brushes.Black, j * XWIDTH + 7 + 3, 0)
                            Else
                                g.DrawString(DOW(j - 1), font, Brushes.Black, j * XWIDTH + 7, 0)
                            End If
                        End If
                    End If

                    If j = 0 Then
                        g.DrawRectangle(Pens.Black, j * XWIDTH, i * YHEIGH, XWIDTH, YHEIGH)
                        If i > 0 Then
                            ' Rows 1 to 12 (00:00 to 11:00) get one colour and rows 13 to 24
                            ' (12:00 to 23:00) another, splitting the day at noon.
                            If i > 12 Then
                                g.FillRectangle(Brushes.LightCoral, titleCol)
                            Else
                                g.FillRectangle(Brushes.SpringGreen, titleCol)
                            End If
                            ' The label shows row minus one, so row 1 reads 00:00 and row 24 reads
                            ' 23:00.
                            g.DrawString((i - 1).ToString("00") & ":00", font, Brushes.Black, 3, i * YHEIGH + 0)
                        End If
                    End If

                    'Draw Bottom dash
                    If j > 0 And i > 0 Then
                        ' Each day cell draws its right border in black and its bottom line in
                        ' khaki, giving solid column lines and faint hour lines.
                        g.DrawLine(Pens.Black, (j + 1) * XWIDTH, i * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        g.DrawLine(Pens.Khaki, j * XWIDTH, (i + 1) * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        ' The last hour row draws a black bottom line over the khaki one, closing
                        ' the table.
                        If i = 24 Then
                            g.DrawLine(Pens.Black, j * XWIDTH, (i + 1) * YHEIGH, (j + 1) * XWIDTH, (i + 1) * YHEIGH)
                        End If
                    End If
                Next
            Next
        End Using
        ' The font is created on each call and is disposed here once drawing is finished.
        font.Dispose()

        'Refresh
        picBoxRec.Invalidate()

    End Sub

End Class 'MainForm
