' Reads a connected device's configuration into the form and writes it back, and checks
' multi-interval record and upload schedules before any write. Both handlers run a fixed sequence
' of named register programs through mHwConfig.DoRegProg. Any failure is thrown with
' mHwConfig.ErrMessage, which stops the remaining steps, and the shared Catch shows it in a
' message box. Reading ends by moving register data into objects and then into the controls.
' Writing runs in the opposite direction: controls, then objects, then registers, then the write
' programs, and finally a save command whose reply must confirm success. The progress bar is shown
' only while a sequence runs.
Option Explicit On
Option Strict On

Imports System.IO.Ports
Imports MELVANEX.cCmdResult

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs six read programs in a fixed order, then pushes the results into bound and unbound
    ''' controls and redraws the record-interval picture.
    ''' </summary>
    Private Sub tsBtnRead_Click(sender As System.Object, e As System.EventArgs) Handles tsBtnRead.Click
        ' The Nothing test comes first because reading Connected on a missing channel would throw
        ' a NullReferenceException; both cases give the same message.
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If (mHwConfig.CurrentChannel.Connected = False) Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If

        ' Answering No leaves without touching the device or the progress bar.
        If MsgBox("Do you want to read register?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Steps before each program add 4, 4, 20, 8, 16 and 8, and 16 more after the last, for 76
        ' in all. The bar is then forced to Maximum, so a maximum other than 76 only changes how
        ' the bar looks mid-run.
        Try
            progressBar.Visible = True
            progressBar.Value = 0

            progressBar.Step = 4
            progressBar.PerformStep()
            ' An empty second argument is passed for every read. A False result skips every later
            ' program and the UI update, so earlier reads never reach the controls.
            If Not mHwConfig.DoRegProg("ReadSystem", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 8
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadCalibrate", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()

            ' Runs only after all reads succeed. It turns the freshly read register data into
            ' object data before the binding sources are refreshed from it.
            mHwConfig.UpdateObjectData()

            ' Bound controls are refreshed before GetFromNonBindingData fills the controls that
            ' have no binding.
            RefreshAllBindingSource()
            GetFromNonBindingData()

            progressBar.Value = progressBar.Maximum
            ' A new bitmap the size of picBoxRec is passed first to drawTableRec and then to
            ' brushItvRec.
            Dim pic As Bitmap = New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(pic)
            brushItvRec(pic)
            MsgBox("Read config completely")

        Catch ex As Exception
            ' Shows the failure text of whichever step threw, whether a DoRegProg error message or
            ' an exception from the UI update.
            MsgBox(ex.Message)
        Finally
            ' Hides the bar on success and on failure alike.
            progressBar.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Checks that the enabled record intervals follow one another around a single 24-hour day,
    ''' starting from interval 1. On a violation it moves the bad picker to the nearest allowed
    ''' time, switches to the record tab, focuses that picker and returns False. Pickers are checked
    ''' in order and only the first fault is reported.
    ''' </summary>
    Private Function chkRecordInterval() As Boolean
        ' Any other mode returns True without looking at the pickers.
        If RecordMode.Text <> "Multi-Interval" Then Return True
        Dim startTime As Integer = 0
        Dim stopTime As Integer = 0
        Dim startTimeNext As Integer = 0

        ' Times are seconds since midnight with seconds dropped, so 22:00 is 79200.
        startTime = tmRecStart1.Value.Hour * 3600 + tmRecStart1.Value.Minute * 60
        stopTime = tmRecStop1.Value.Hour * 3600 + tmRecStop1.Value.Minute * 60

        ' Every time is turned into an offset after interval 1's start, wrapping past midnight.
        ' For start 22:00 and stop 02:00 the offset is 86400 - 79200 + 7200 = 14400, which is four
        ' hours. A stop equal to the start gives 86400, a whole day, so no later interval can fit.
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        ' With fewer than two intervals, interval 1 is never rejected.
        If numTotalRec.Value < 2 Then Return True

        ' The same wrap is used for each start. With start1 at 22:00, a start2 of 03:00 gives
        ' 18000, which is not before stop1's 14400, so it passes. A start2 of 01:00 gives 10800,
        ' which fails.
        startTimeNext = tmRecStart2.Value.Hour * 3600 + tmRecStart2.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        ' Strictly less than, so an interval may start exactly when the previous one stops.
        If startTimeNext < stopTime Then
            ' The correction copies the previous stop's hour and minute onto today's date with
            ' seconds at 0, which makes the two intervals touch.
            tmRecStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop1.Value.Hour, tmRecStop1.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart2.Focus()
            Return False
        End If

        ' stopTime is reused, now holding interval 2's stop offset, which is then compared with
        ' interval 2's start offset and later with interval 3's start.
        stopTime = tmRecStop2.Value.Hour * 3600 + tmRecStop2.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        ' A stop earlier than its own start, measured from interval 1's start, is reset to equal
        ' that start.
        If stopTime < startTimeNext Then
            tmRecStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart2.Value.Hour, tmRecStart2.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop2.Focus()
            Return False
        End If
        ' Each threshold on numTotalRec ends the check once every enabled interval has passed.
        ' Intervals 3 to 6 repeat the start and stop checks of interval 2.
        If numTotalRec.Value < 3 Then Return True

        startTimeNext = tmRecStart3.Value.Hour * 3600 + tmRecStart3.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmRecStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop2.Value.Hour, tmRecStop2.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart3.Focus()
            Return False
        End If
        stopTime = tmRecStop3.Value.Hour * 3600 + tmRecStop3.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmRecStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart3.Value.Hour, tmRecStart3.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop3.Focus()
            Return False
        End If
        If numTotalRec.Value < 4 Then Return True

        startTimeNext = tmRecStart4.Value.Hour * 3600 + tmRecStart4.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmRecStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop3.Value.Hour, tmRecStop3.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart4.Focus()
            Return False
        End If
        stopTime = tmRecStop4.Value.Hour * 3600 + tmRecStop4.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmRecStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart4.Value.Hour, tmRecStart4.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop4.Focus()
            Return False
        End If
        If numTotalRec.Value < 5 Then Return True

        startTimeNext = tmRecStart5.Value.Hour * 3600 + tmRecStart5.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmRecStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop4.Value.Hour, tmRecStop4.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart5.Focus()
            Return False
        End If
        stopTime = tmRecStop5.Value.Hour * 3600 + tmRecStop5.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmRecStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart5.Value.Hour, tmRecStart5.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop5.Focus()
            Return False
        End If
        If numTotalRec.Value < 6 Then Return True

        startTimeNext = tmRecStart6.Value.Hour * 3600 + tmRecStart6.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmRecStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStop5.Value.Hour, tmRecStop5.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStart6.Focus()
            Return False
        End If
        stopTime = tmRecStop6.Value.Hour * 3600 + tmRecStop6.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmRecStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmRecStart6.Value.Hour, tmRecStart6.Value.Minute, 0)
            tabMain.SelectTab("RecordTab")
            tmRecStop6.Focus()
            Return False
        End If

        ' Reached only when all six intervals are enabled and ordered.
        Return True
    End Function

    ''' <summary>
    ''' Applies the same ordering rules as chkRecordInterval to the upload pickers, governed by
    ''' UploadMode and numTotalUpl, and opens CalendarTab on a fault.
    ''' </summary>
    Private Function chkUploadInterval() As Boolean
        If UploadMode.Text <> "Multi-Interval" Then Return True
        Dim startTime As Integer = 0
        Dim stopTime As Integer = 0
        Dim startTimeNext As Integer = 0

        startTime = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
        stopTime = tmUplStop1.Value.Hour * 3600 + tmUplStop1.Value.Minute * 60

        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If numTotalUpl.Value < 2 Then Return True

        startTimeNext = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            ' A start that falls inside the previous upload interval is moved to that interval's
            ' stop time.
            tmUplStart2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop1.Value.Hour, tmUplStop1.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart2.Focus()
            Return False
        End If
        stopTime = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmUplStop2.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop2.Focus()
            Return False
        End If
        If numTotalUpl.Value < 3 Then Return True

        startTimeNext = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmUplStart3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop2.Value.Hour, tmUplStop2.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart3.Focus()
            Return False
        End If
        stopTime = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmUplStop3.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop3.Focus()
            Return False
        End If

        If numTotalUpl.Value < 4 Then Return True
        startTimeNext = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmUplStart4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart4.Focus()
            Return False
        End If
        stopTime = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmUplStop4.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop4.Focus()
            Return False
        End If
        If numTotalUpl.Value < 5 Then Return True

        startTimeNext = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmUplStart5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart5.Focus()
            Return False
        End If
        stopTime = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmUplStop5.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop5.Focus()
            Return False
        End If
        If numTotalUpl.Value < 6 Then Return True

        startTimeNext = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
        If startTimeNext > startTime Then
            startTimeNext = startTimeNext - startTime
        Else
            startTimeNext = 86400 - startTime + startTimeNext
        End If
        If startTimeNext < stopTime Then
            tmUplStart6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStart6.Focus()
            Return False
        End If
        stopTime = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60
        If stopTime > startTime Then
            stopTime = stopTime - startTime
        Else
            stopTime = 86400 - startTime + stopTime
        End If
        If stopTime < startTimeNext Then
            tmUplStop6.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
            tabMain.SelectTab("CalendarTab")
            tmUplStop6.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validates the schedules, copies the form into register data, runs four write programs and
    ''' then asks the device to save.
    ''' </summary>
    Private Sub tsBtnWrite_Click(sender As System.Object, e As System.EventArgs) Handles tsBtnWrite.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If
        If (mHwConfig.CurrentChannel.Connected = False) Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        End If

        ' Both schedule checks run before the confirmation prompt, so an invalid schedule never
        ' reaches the device. A failed check has already corrected and focused the offending
        ' picker.
        If chkRecordInterval() = False Then
            MsgBox("Please arrange time respectively on one day")
            Exit Sub
        End If
        If chkUploadInterval() = False Then
            MsgBox("Please arrange time respectively on one day")
            Exit Sub
        End If
        ' The record check runs first, so when both schedules are wrong only the record fault is
        ' corrected on this click.
        If MsgBox("Do you want to write register?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Try
            progressBar.Visible = True
            progressBar.Value = 0

            If mHwConfig.CurrentChannel Is Nothing Then Throw New Exception("USB Port is disconnected")
            If mHwConfig.CurrentChannel.Connected = False Then Throw New Exception("USB Port is disconnected")
            ' Steps add 4, 20, 16, 20, 16 and 16, for 92 before the bar is set to Maximum.
            progressBar.Step = 4
            progressBar.PerformStep()

            ' Unbound control values are copied in before UpdateRegData builds register data,
            ' mirroring the read path where GetFromNonBindingData follows UpdateObjectData.
            SetToNonBindingData()

            mHwConfig.UpdateRegData()

            ' Only network, digital, analog and calendar registers are written. The system and
            ' calibrate groups that the read loads are not sent back.
            If Not mHwConfig.DoRegProg("WriteNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            progressBar.Step = 16
            progressBar.PerformStep()

            ' The save command is plain ASCII ending in a carriage return. It is sent only after
            ' all four write programs succeed.
            Dim save As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" + ControlChars.Cr)
            ' The receive timeout is set before sending, so it applies to the reply read by
            ' GetByteData.
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(save) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            progressBar.PerformStep()
            ' The reply is decoded as ASCII and counts as success if "SVCR>OK" appears anywhere in
            ' it. A reply without it, including an empty one, raises "Save config fail".
            Dim recv As Byte() = mHwConfig.CurrentChannel.GetByteData
            If System.Text.Encoding.ASCII.GetString(recv).Contains("SVCR>OK") = False Then
                Throw New Exception("Save config fail")
            End If

            ' Forced to Maximum so the bar looks full before the success message, whatever the
            ' steps added up to.
            progressBar.Value = progressBar.Maximum
            MsgBox("Save Config OK")
        Catch ex As Exception
            ' Send failures show the channel's own ErrMessage, while program failures show
            ' mHwConfig's.
            MsgBox(ex.Message)
        Finally
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Appends text to the response box without adding a line break, so callers must supply their
    ''' own separators.
    ''' </summary>
    Private Sub ShowMessage(msg As String)
        txtCmdResp.Text &= msg
        ' Moving the caret to the end of the text before ScrollToCaret keeps the newest text in
        ' view.
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        ' Repaints the form at once, so the text shows even while the UI thread stays busy with
        ' device work.
        Me.Refresh()
    End Sub
End Class
